Partial Public Class frmNetDevice
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNetDevice))
        '
        'lblPrinterErrorLastUpdate
        '
        Me.lblPrinterErrorLastUpdate.Name = "lblPrinterErrorLastUpdate"
        Me.lblPrinterErrorLastUpdate.Size = New System.Drawing.Size(110, 13)
        Me.lblPrinterErrorLastUpdate.TabIndex = 2
        Me.lblPrinterErrorLastUpdate.Text = "01/01/2010 12:00:00"
        '
        'Label29
        '
        Me.Label29.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label29.AutoSize = true
        Me.Label29.Location = New System.Drawing.Point(5, 540)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(52, 13)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "Updated:"
        '
        'lvPrinterStatuses
        '
        Me.lvPrinterStatuses.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lvPrinterStatuses.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvchPrinterErrorName, Me.lvchPrinterErrorState})
        Me.lvPrinterStatuses.FullRowSelect = true
        Me.lvPrinterStatuses.GridLines = true
        Me.lvPrinterStatuses.Location = New System.Drawing.Point(6, 20)
        Me.lvPrinterStatuses.Name = "lvPrinterStatuses"
        Me.lvPrinterStatuses.Size = New System.Drawing.Size(186, 517)
        Me.lvPrinterStatuses.TabIndex = 0
        Me.lvPrinterStatuses.UseCompatibleStateImageBehavior = false
        Me.lvPrinterStatuses.View = System.Windows.Forms.View.Details
        '
        'lvchPrinterErrorName
        '
        Me.lvchPrinterErrorName.Text = "Name"
        Me.lvchPrinterErrorName.Width = 136
        '
        'lvchPrinterErrorState
        '
        Me.lvchPrinterErrorState.Text = "State"
        Me.lvchPrinterErrorState.Width = 45
        '
        'zgPrinterInkLevels
        '
        Me.zgPrinterInkLevels.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.zgPrinterInkLevels.Location = New System.Drawing.Point(3, 3)
        Me.zgPrinterInkLevels.Name = "zgPrinterInkLevels"
        Me.zgPrinterInkLevels.ScrollGrace = 0R
        Me.zgPrinterInkLevels.ScrollMaxX = 0R
        Me.zgPrinterInkLevels.ScrollMaxY = 0R
        Me.zgPrinterInkLevels.ScrollMaxY2 = 0R
        Me.zgPrinterInkLevels.ScrollMinX = 0R
        Me.zgPrinterInkLevels.ScrollMinY = 0R
        Me.zgPrinterInkLevels.ScrollMinY2 = 0R
        Me.zgPrinterInkLevels.Size = New System.Drawing.Size(897, 558)
        Me.zgPrinterInkLevels.TabIndex = 0
        '
        'lvPrinterDetails
        '
        Me.lvPrinterDetails.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvchSupplyNumber, Me.lvchSupplyDescription, Me.lvchLevel})
        Me.lvPrinterDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvPrinterDetails.FullRowSelect = true
        Me.lvPrinterDetails.GridLines = true
        Me.lvPrinterDetails.HideSelection = false
        Me.lvPrinterDetails.Location = New System.Drawing.Point(0, 16)
        Me.lvPrinterDetails.Name = "lvPrinterDetails"
        Me.lvPrinterDetails.Size = New System.Drawing.Size(1109, 202)
        Me.lvPrinterDetails.TabIndex = 1
        Me.lvPrinterDetails.UseCompatibleStateImageBehavior = false
        Me.lvPrinterDetails.View = System.Windows.Forms.View.Details
        '
        'lvchSupplyNumber
        '
        Me.lvchSupplyNumber.Text = "Supply"
        Me.lvchSupplyNumber.Width = 48
        '
        'lvchSupplyDescription
        '
        Me.lvchSupplyDescription.Text = "Description"
        Me.lvchSupplyDescription.Width = 211
        '
        'lvchLevel
        '
        Me.lvchLevel.Text = "Level"
        Me.lvchLevel.Width = 167
        '
        'Label16
        '
        Me.Label16.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label16.Location = New System.Drawing.Point(0, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(1109, 16)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Printer Supply Details"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'tpInterfaceData
        '
        Me.tpInterfaceData.Controls.Add(Me.tcInterfaceDataTabs)
        Me.tpInterfaceData.Location = New System.Drawing.Point(4, 22)
        Me.tpInterfaceData.Name = "tpInterfaceData"
        Me.tpInterfaceData.Padding = New System.Windows.Forms.Padding(3)
        Me.tpInterfaceData.Size = New System.Drawing.Size(1109, 786)
        Me.tpInterfaceData.TabIndex = 6
        Me.tpInterfaceData.Text = "Interface Data"
        Me.tpInterfaceData.UseVisualStyleBackColor = true
        '
        'tcInterfaceDataTabs
        '
        Me.tcInterfaceDataTabs.Controls.Add(Me.tpInterfaceGraphSummary)
        Me.tcInterfaceDataTabs.Controls.Add(Me.tpInterfaceGraphBreakdown)
        Me.tcInterfaceDataTabs.Controls.Add(Me.tpInterfaceSampledData)
        Me.tcInterfaceDataTabs.Controls.Add(Me.tpInterfaceSampledDataHistorical)
        Me.tcInterfaceDataTabs.Controls.Add(Me.tpInterfaceHCSampledData)
        Me.tcInterfaceDataTabs.Controls.Add(Me.tpInterfaceHCSampledDataHistorical)
        Me.tcInterfaceDataTabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcInterfaceDataTabs.Location = New System.Drawing.Point(3, 3)
        Me.tcInterfaceDataTabs.Name = "tcInterfaceDataTabs"
        Me.tcInterfaceDataTabs.SelectedIndex = 0
        Me.tcInterfaceDataTabs.Size = New System.Drawing.Size(1103, 780)
        Me.tcInterfaceDataTabs.TabIndex = 22
        '
        'tpInterfaceGraphSummary
        '
        Me.tpInterfaceGraphSummary.Controls.Add(Me.gbInterfaceSummaryProgress)
        Me.tpInterfaceGraphSummary.Controls.Add(Me.gbInterfaceSummaryZoom)
        Me.tpInterfaceGraphSummary.Controls.Add(Me.hbarInterfaceSummary)
        Me.tpInterfaceGraphSummary.Controls.Add(Me.zgInterfaceGraphSummary)
        Me.tpInterfaceGraphSummary.Controls.Add(Me.gbInterfaceSummaryParameters)
        Me.tpInterfaceGraphSummary.Location = New System.Drawing.Point(4, 22)
        Me.tpInterfaceGraphSummary.Name = "tpInterfaceGraphSummary"
        Me.tpInterfaceGraphSummary.Padding = New System.Windows.Forms.Padding(3)
        Me.tpInterfaceGraphSummary.Size = New System.Drawing.Size(1095, 754)
        Me.tpInterfaceGraphSummary.TabIndex = 1
        Me.tpInterfaceGraphSummary.Text = "Summary"
        Me.tpInterfaceGraphSummary.UseVisualStyleBackColor = true
        '
        'gbInterfaceSummaryProgress
        '
        Me.gbInterfaceSummaryProgress.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.gbInterfaceSummaryProgress.BackColor = System.Drawing.Color.White
        Me.gbInterfaceSummaryProgress.Controls.Add(Me.btnInterfaceSummaryLoadCancel)
        Me.gbInterfaceSummaryProgress.Controls.Add(Me.Label57)
        Me.gbInterfaceSummaryProgress.Controls.Add(Me.pbarInterfaceSummary)
        Me.gbInterfaceSummaryProgress.Location = New System.Drawing.Point(355, 374)
        Me.gbInterfaceSummaryProgress.Name = "gbInterfaceSummaryProgress"
        Me.gbInterfaceSummaryProgress.Size = New System.Drawing.Size(385, 69)
        Me.gbInterfaceSummaryProgress.TabIndex = 1
        Me.gbInterfaceSummaryProgress.TabStop = false
        Me.gbInterfaceSummaryProgress.Visible = false
        '
        'btnInterfaceSummaryLoadCancel
        '
        Me.btnInterfaceSummaryLoadCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInterfaceSummaryLoadCancel.Location = New System.Drawing.Point(304, 34)
        Me.btnInterfaceSummaryLoadCancel.Name = "btnInterfaceSummaryLoadCancel"
        Me.btnInterfaceSummaryLoadCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnInterfaceSummaryLoadCancel.TabIndex = 0
        Me.btnInterfaceSummaryLoadCancel.Text = "Cancel"
        Me.btnInterfaceSummaryLoadCancel.UseVisualStyleBackColor = true
        '
        'Label57
        '
        Me.Label57.AutoSize = true
        Me.Label57.Location = New System.Drawing.Point(6, 16)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(151, 13)
        Me.Label57.TabIndex = 1
        Me.Label57.Text = "Graph Data Loading Progress:"
        '
        'pbarInterfaceSummary
        '
        Me.pbarInterfaceSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbarInterfaceSummary.Location = New System.Drawing.Point(9, 34)
        Me.pbarInterfaceSummary.Name = "pbarInterfaceSummary"
        Me.pbarInterfaceSummary.Size = New System.Drawing.Size(289, 23)
        Me.pbarInterfaceSummary.TabIndex = 0
        '
        'gbInterfaceSummaryZoom
        '
        Me.gbInterfaceSummaryZoom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbInterfaceSummaryZoom.BackColor = System.Drawing.SystemColors.Window
        Me.gbInterfaceSummaryZoom.Controls.Add(Me.tbarInterfaceSummaryZoom)
        Me.gbInterfaceSummaryZoom.Controls.Add(Me.lblInterfaceSummaryZoomOut)
        Me.gbInterfaceSummaryZoom.Controls.Add(Me.lblInterfaceSummaryZoomIn)
        Me.gbInterfaceSummaryZoom.Location = New System.Drawing.Point(1062, 91)
        Me.gbInterfaceSummaryZoom.Name = "gbInterfaceSummaryZoom"
        Me.gbInterfaceSummaryZoom.Size = New System.Drawing.Size(27, 141)
        Me.gbInterfaceSummaryZoom.TabIndex = 4
        Me.gbInterfaceSummaryZoom.TabStop = false
        '
        'tbarInterfaceSummaryZoom
        '
        Me.tbarInterfaceSummaryZoom.AutoSize = false
        Me.tbarInterfaceSummaryZoom.LargeChange = 1
        Me.tbarInterfaceSummaryZoom.Location = New System.Drawing.Point(3, 22)
        Me.tbarInterfaceSummaryZoom.Name = "tbarInterfaceSummaryZoom"
        Me.tbarInterfaceSummaryZoom.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbarInterfaceSummaryZoom.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tbarInterfaceSummaryZoom.RightToLeftLayout = true
        Me.tbarInterfaceSummaryZoom.Size = New System.Drawing.Size(23, 104)
        Me.tbarInterfaceSummaryZoom.TabIndex = 1
        Me.tbarInterfaceSummaryZoom.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblInterfaceSummaryZoomOut
        '
        Me.lblInterfaceSummaryZoomOut.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterfaceSummaryZoomOut.ForeColor = System.Drawing.Color.DarkGray
        Me.lblInterfaceSummaryZoomOut.Location = New System.Drawing.Point(8, 115)
        Me.lblInterfaceSummaryZoomOut.Name = "lblInterfaceSummaryZoomOut"
        Me.lblInterfaceSummaryZoomOut.Size = New System.Drawing.Size(18, 18)
        Me.lblInterfaceSummaryZoomOut.TabIndex = 2
        Me.lblInterfaceSummaryZoomOut.Text = "-"
        '
        'lblInterfaceSummaryZoomIn
        '
        Me.lblInterfaceSummaryZoomIn.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterfaceSummaryZoomIn.ForeColor = System.Drawing.Color.DarkGray
        Me.lblInterfaceSummaryZoomIn.Location = New System.Drawing.Point(6, 9)
        Me.lblInterfaceSummaryZoomIn.Name = "lblInterfaceSummaryZoomIn"
        Me.lblInterfaceSummaryZoomIn.Size = New System.Drawing.Size(18, 18)
        Me.lblInterfaceSummaryZoomIn.TabIndex = 0
        Me.lblInterfaceSummaryZoomIn.Text = "+"
        '
        'hbarInterfaceSummary
        '
        Me.hbarInterfaceSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hbarInterfaceSummary.LargeChange = 1
        Me.hbarInterfaceSummary.Location = New System.Drawing.Point(3, 729)
        Me.hbarInterfaceSummary.Name = "hbarInterfaceSummary"
        Me.hbarInterfaceSummary.Size = New System.Drawing.Size(1089, 22)
        Me.hbarInterfaceSummary.TabIndex = 2
        '
        'zgInterfaceGraphSummary
        '
        Me.zgInterfaceGraphSummary.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.zgInterfaceGraphSummary.IsShowPointValues = true
        Me.zgInterfaceGraphSummary.Location = New System.Drawing.Point(3, 90)
        Me.zgInterfaceGraphSummary.Name = "zgInterfaceGraphSummary"
        Me.zgInterfaceGraphSummary.PointValueFormat = "n2"
        Me.zgInterfaceGraphSummary.ScrollGrace = 0R
        Me.zgInterfaceGraphSummary.ScrollMaxX = 0R
        Me.zgInterfaceGraphSummary.ScrollMaxY = 0R
        Me.zgInterfaceGraphSummary.ScrollMaxY2 = 0R
        Me.zgInterfaceGraphSummary.ScrollMinX = 0R
        Me.zgInterfaceGraphSummary.ScrollMinY = 0R
        Me.zgInterfaceGraphSummary.ScrollMinY2 = 0R
        Me.zgInterfaceGraphSummary.Size = New System.Drawing.Size(1089, 636)
        Me.zgInterfaceGraphSummary.TabIndex = 1
        '
        'gbInterfaceSummaryParameters
        '
        Me.gbInterfaceSummaryParameters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbInterfaceSummaryParameters.Controls.Add(Me.Panel27)
        Me.gbInterfaceSummaryParameters.Location = New System.Drawing.Point(3, 3)
        Me.gbInterfaceSummaryParameters.Name = "gbInterfaceSummaryParameters"
        Me.gbInterfaceSummaryParameters.Size = New System.Drawing.Size(1089, 81)
        Me.gbInterfaceSummaryParameters.TabIndex = 0
        Me.gbInterfaceSummaryParameters.TabStop = false
        Me.gbInterfaceSummaryParameters.Text = "Interface Graph Parameters"
        '
        'Panel27
        '
        Me.Panel27.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel27.AutoScroll = true
        Me.Panel27.AutoScrollMinSize = New System.Drawing.Size(400, 57)
        Me.Panel27.Controls.Add(Me.chkInterfaceSummaryGridlines)
        Me.Panel27.Controls.Add(Me.chkInterfaceSummaryLegend)
        Me.Panel27.Controls.Add(Me.cmbTimeRange)
        Me.Panel27.Controls.Add(Me.Label54)
        Me.Panel27.Controls.Add(Me.btnInterfaceSummaryRefresh)
        Me.Panel27.Location = New System.Drawing.Point(3, 18)
        Me.Panel27.Name = "Panel27"
        Me.Panel27.Size = New System.Drawing.Size(1083, 57)
        Me.Panel27.TabIndex = 16
        '
        'chkInterfaceSummaryGridlines
        '
        Me.chkInterfaceSummaryGridlines.AutoSize = true
        Me.chkInterfaceSummaryGridlines.Location = New System.Drawing.Point(151, 33)
        Me.chkInterfaceSummaryGridlines.Name = "chkInterfaceSummaryGridlines"
        Me.chkInterfaceSummaryGridlines.Size = New System.Drawing.Size(72, 17)
        Me.chkInterfaceSummaryGridlines.TabIndex = 3
        Me.chkInterfaceSummaryGridlines.Text = "Grid Lines"
        Me.chkInterfaceSummaryGridlines.UseVisualStyleBackColor = true
        '
        'chkInterfaceSummaryLegend
        '
        Me.chkInterfaceSummaryLegend.AutoSize = true
        Me.chkInterfaceSummaryLegend.Location = New System.Drawing.Point(83, 33)
        Me.chkInterfaceSummaryLegend.Name = "chkInterfaceSummaryLegend"
        Me.chkInterfaceSummaryLegend.Size = New System.Drawing.Size(61, 17)
        Me.chkInterfaceSummaryLegend.TabIndex = 2
        Me.chkInterfaceSummaryLegend.Text = "Legend"
        Me.chkInterfaceSummaryLegend.UseVisualStyleBackColor = true
        '
        'cmbTimeRange
        '
        Me.cmbTimeRange.DisplayMember = "Name"
        Me.cmbTimeRange.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeRange.FormattingEnabled = true
        Me.cmbTimeRange.Location = New System.Drawing.Point(83, 3)
        Me.cmbTimeRange.Name = "cmbTimeRange"
        Me.cmbTimeRange.Size = New System.Drawing.Size(121, 21)
        Me.cmbTimeRange.TabIndex = 0
        Me.cmbTimeRange.ValueMember = "Value"
        '
        'Label54
        '
        Me.Label54.AutoSize = true
        Me.Label54.Location = New System.Drawing.Point(10, 6)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(67, 13)
        Me.Label54.TabIndex = 17
        Me.Label54.Text = "Time Range:"
        '
        'btnInterfaceSummaryRefresh
        '
        Me.btnInterfaceSummaryRefresh.Location = New System.Drawing.Point(221, 3)
        Me.btnInterfaceSummaryRefresh.Name = "btnInterfaceSummaryRefresh"
        Me.btnInterfaceSummaryRefresh.Size = New System.Drawing.Size(106, 21)
        Me.btnInterfaceSummaryRefresh.TabIndex = 1
        Me.btnInterfaceSummaryRefresh.Text = "Refresh"
        Me.btnInterfaceSummaryRefresh.UseVisualStyleBackColor = true
        '
        'tpInterfaceGraphBreakdown
        '
        Me.tpInterfaceGraphBreakdown.Controls.Add(Me.gbInterfaceBreakdownParameters)
        Me.tpInterfaceGraphBreakdown.Controls.Add(Me.hbarInterfaceBreakdown)
        Me.tpInterfaceGraphBreakdown.Controls.Add(Me.gbInterfaceBreakdownZoom)
        Me.tpInterfaceGraphBreakdown.Controls.Add(Me.zgInterfaceGraphBreakdown)
        Me.tpInterfaceGraphBreakdown.Location = New System.Drawing.Point(4, 22)
        Me.tpInterfaceGraphBreakdown.Name = "tpInterfaceGraphBreakdown"
        Me.tpInterfaceGraphBreakdown.Padding = New System.Windows.Forms.Padding(3)
        Me.tpInterfaceGraphBreakdown.Size = New System.Drawing.Size(1095, 754)
        Me.tpInterfaceGraphBreakdown.TabIndex = 0
        Me.tpInterfaceGraphBreakdown.Text = "Breakdown"
        Me.tpInterfaceGraphBreakdown.UseVisualStyleBackColor = true
        '
        'gbInterfaceBreakdownParameters
        '
        Me.gbInterfaceBreakdownParameters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbInterfaceBreakdownParameters.Controls.Add(Me.pInterfaceParameters)
        Me.gbInterfaceBreakdownParameters.Location = New System.Drawing.Point(3, 3)
        Me.gbInterfaceBreakdownParameters.Name = "gbInterfaceBreakdownParameters"
        Me.gbInterfaceBreakdownParameters.Size = New System.Drawing.Size(1089, 100)
        Me.gbInterfaceBreakdownParameters.TabIndex = 0
        Me.gbInterfaceBreakdownParameters.TabStop = false
        Me.gbInterfaceBreakdownParameters.Text = "Interface Graph Parameters"
        '
        'pInterfaceParameters
        '
        Me.pInterfaceParameters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pInterfaceParameters.AutoScroll = true
        Me.pInterfaceParameters.AutoScrollMinSize = New System.Drawing.Size(740, 57)
        Me.pInterfaceParameters.Controls.Add(Me.pbInterfaceBreakdownBookmark)
        Me.pInterfaceParameters.Controls.Add(Me.chkInterfaceBreakdownBookmark)
        Me.pInterfaceParameters.Controls.Add(Me.chkInterfaceBreakdownPointLabels)
        Me.pInterfaceParameters.Controls.Add(Me.chkInterfaceBreakdownGridlines)
        Me.pInterfaceParameters.Controls.Add(Me.chkInterfaceBreakdownLegend)
        Me.pInterfaceParameters.Controls.Add(Me.cmbInterfaceBreakdownScale)
        Me.pInterfaceParameters.Controls.Add(Me.cmbInterfaceBreakdownIndex)
        Me.pInterfaceParameters.Controls.Add(Me.Label53)
        Me.pInterfaceParameters.Controls.Add(Me.Label49)
        Me.pInterfaceParameters.Controls.Add(Me.btnInterfaceBreakdownRefresh)
        Me.pInterfaceParameters.Controls.Add(Me.dtpInterfaceBreakdownToDate)
        Me.pInterfaceParameters.Controls.Add(Me.cmbInterfaceBreakdownField1)
        Me.pInterfaceParameters.Controls.Add(Me.Label48)
        Me.pInterfaceParameters.Controls.Add(Me.Label46)
        Me.pInterfaceParameters.Controls.Add(Me.dtpInterfaceBreakdownFromDate)
        Me.pInterfaceParameters.Controls.Add(Me.Label50)
        Me.pInterfaceParameters.Controls.Add(Me.Label47)
        Me.pInterfaceParameters.Controls.Add(Me.cmbInterfaceBreakdownField2)
        Me.pInterfaceParameters.Location = New System.Drawing.Point(3, 18)
        Me.pInterfaceParameters.Name = "pInterfaceParameters"
        Me.pInterfaceParameters.Size = New System.Drawing.Size(1083, 80)
        Me.pInterfaceParameters.TabIndex = 0
        '
        'pbInterfaceBreakdownBookmark
        '
        Me.pbInterfaceBreakdownBookmark.Image = CType(resources.GetObject("pbInterfaceBreakdownBookmark.Image"),System.Drawing.Image)
        Me.pbInterfaceBreakdownBookmark.Location = New System.Drawing.Point(310, 5)
        Me.pbInterfaceBreakdownBookmark.Name = "pbInterfaceBreakdownBookmark"
        Me.pbInterfaceBreakdownBookmark.Size = New System.Drawing.Size(18, 20)
        Me.pbInterfaceBreakdownBookmark.TabIndex = 19
        Me.pbInterfaceBreakdownBookmark.TabStop = false
        Me.ttFormTips.SetToolTip(Me.pbInterfaceBreakdownBookmark, "Indicates whether a bookmark currently exists for the index, and allows add/delet"& _ 
        "e functionality.")
        '
        'chkInterfaceBreakdownBookmark
        '
        Me.chkInterfaceBreakdownBookmark.Location = New System.Drawing.Point(330, 6)
        Me.chkInterfaceBreakdownBookmark.Name = "chkInterfaceBreakdownBookmark"
        Me.chkInterfaceBreakdownBookmark.Size = New System.Drawing.Size(16, 16)
        Me.chkInterfaceBreakdownBookmark.TabIndex = 18
        Me.ttFormTips.SetToolTip(Me.chkInterfaceBreakdownBookmark, "Indicates whether a bookmark currently exists for the index, and allows add/delet"& _ 
        "e functionality.")
        Me.chkInterfaceBreakdownBookmark.UseVisualStyleBackColor = true
        '
        'chkInterfaceBreakdownPointLabels
        '
        Me.chkInterfaceBreakdownPointLabels.AutoSize = true
        Me.chkInterfaceBreakdownPointLabels.Location = New System.Drawing.Point(247, 60)
        Me.chkInterfaceBreakdownPointLabels.Name = "chkInterfaceBreakdownPointLabels"
        Me.chkInterfaceBreakdownPointLabels.Size = New System.Drawing.Size(83, 17)
        Me.chkInterfaceBreakdownPointLabels.TabIndex = 15
        Me.chkInterfaceBreakdownPointLabels.Text = "Point Labels"
        Me.chkInterfaceBreakdownPointLabels.UseVisualStyleBackColor = true
        '
        'chkInterfaceBreakdownGridlines
        '
        Me.chkInterfaceBreakdownGridlines.AutoSize = true
        Me.chkInterfaceBreakdownGridlines.Location = New System.Drawing.Point(169, 60)
        Me.chkInterfaceBreakdownGridlines.Name = "chkInterfaceBreakdownGridlines"
        Me.chkInterfaceBreakdownGridlines.Size = New System.Drawing.Size(72, 17)
        Me.chkInterfaceBreakdownGridlines.TabIndex = 14
        Me.chkInterfaceBreakdownGridlines.Text = "Grid Lines"
        Me.chkInterfaceBreakdownGridlines.UseVisualStyleBackColor = true
        '
        'chkInterfaceBreakdownLegend
        '
        Me.chkInterfaceBreakdownLegend.AutoSize = true
        Me.chkInterfaceBreakdownLegend.Location = New System.Drawing.Point(101, 60)
        Me.chkInterfaceBreakdownLegend.Name = "chkInterfaceBreakdownLegend"
        Me.chkInterfaceBreakdownLegend.Size = New System.Drawing.Size(61, 17)
        Me.chkInterfaceBreakdownLegend.TabIndex = 13
        Me.chkInterfaceBreakdownLegend.Text = "Legend"
        Me.chkInterfaceBreakdownLegend.UseVisualStyleBackColor = true
        '
        'cmbInterfaceBreakdownScale
        '
        Me.cmbInterfaceBreakdownScale.DisplayMember = "Text"
        Me.cmbInterfaceBreakdownScale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInterfaceBreakdownScale.FormattingEnabled = true
        Me.cmbInterfaceBreakdownScale.Location = New System.Drawing.Point(615, 3)
        Me.cmbInterfaceBreakdownScale.Name = "cmbInterfaceBreakdownScale"
        Me.cmbInterfaceBreakdownScale.Size = New System.Drawing.Size(121, 21)
        Me.cmbInterfaceBreakdownScale.TabIndex = 5
        '
        'cmbInterfaceBreakdownIndex
        '
        Me.cmbInterfaceBreakdownIndex.DisplayMember = "Text"
        Me.cmbInterfaceBreakdownIndex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInterfaceBreakdownIndex.DropDownWidth = 300
        Me.cmbInterfaceBreakdownIndex.FormattingEnabled = true
        Me.cmbInterfaceBreakdownIndex.Location = New System.Drawing.Point(101, 3)
        Me.cmbInterfaceBreakdownIndex.Name = "cmbInterfaceBreakdownIndex"
        Me.cmbInterfaceBreakdownIndex.Size = New System.Drawing.Size(203, 21)
        Me.cmbInterfaceBreakdownIndex.TabIndex = 1
        Me.cmbInterfaceBreakdownIndex.ValueMember = "Tag"
        '
        'Label53
        '
        Me.Label53.AutoSize = true
        Me.Label53.Location = New System.Drawing.Point(573, 6)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(36, 13)
        Me.Label53.TabIndex = 4
        Me.Label53.Text = "Scale:"
        '
        'Label49
        '
        Me.Label49.AutoSize = true
        Me.Label49.Location = New System.Drawing.Point(8, 36)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(68, 13)
        Me.Label49.TabIndex = 6
        Me.Label49.Text = "Date Range:"
        '
        'btnInterfaceBreakdownRefresh
        '
        Me.btnInterfaceBreakdownRefresh.Location = New System.Drawing.Point(630, 32)
        Me.btnInterfaceBreakdownRefresh.Name = "btnInterfaceBreakdownRefresh"
        Me.btnInterfaceBreakdownRefresh.Size = New System.Drawing.Size(106, 21)
        Me.btnInterfaceBreakdownRefresh.TabIndex = 12
        Me.btnInterfaceBreakdownRefresh.Text = "Refresh"
        Me.btnInterfaceBreakdownRefresh.UseVisualStyleBackColor = true
        '
        'dtpInterfaceBreakdownToDate
        '
        Me.dtpInterfaceBreakdownToDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInterfaceBreakdownToDate.Location = New System.Drawing.Point(244, 32)
        Me.dtpInterfaceBreakdownToDate.Name = "dtpInterfaceBreakdownToDate"
        Me.dtpInterfaceBreakdownToDate.Size = New System.Drawing.Size(100, 21)
        Me.dtpInterfaceBreakdownToDate.TabIndex = 9
        '
        'cmbInterfaceBreakdownField1
        '
        Me.cmbInterfaceBreakdownField1.DisplayMember = "Name"
        Me.cmbInterfaceBreakdownField1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInterfaceBreakdownField1.FormattingEnabled = true
        Me.cmbInterfaceBreakdownField1.Location = New System.Drawing.Point(434, 3)
        Me.cmbInterfaceBreakdownField1.Name = "cmbInterfaceBreakdownField1"
        Me.cmbInterfaceBreakdownField1.Size = New System.Drawing.Size(121, 21)
        Me.cmbInterfaceBreakdownField1.TabIndex = 3
        Me.cmbInterfaceBreakdownField1.ValueMember = "ColumnName"
        '
        'Label48
        '
        Me.Label48.AutoSize = true
        Me.Label48.Location = New System.Drawing.Point(207, 34)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(34, 13)
        Me.Label48.TabIndex = 8
        Me.Label48.Text = " - to -"
        '
        'Label46
        '
        Me.Label46.AutoSize = true
        Me.Label46.Location = New System.Drawing.Point(360, 6)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(68, 13)
        Me.Label46.TabIndex = 2
        Me.Label46.Text = "Data Field 1:"
        '
        'dtpInterfaceBreakdownFromDate
        '
        Me.dtpInterfaceBreakdownFromDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpInterfaceBreakdownFromDate.Location = New System.Drawing.Point(101, 32)
        Me.dtpInterfaceBreakdownFromDate.Name = "dtpInterfaceBreakdownFromDate"
        Me.dtpInterfaceBreakdownFromDate.Size = New System.Drawing.Size(100, 21)
        Me.dtpInterfaceBreakdownFromDate.TabIndex = 7
        '
        'Label50
        '
        Me.Label50.AutoSize = true
        Me.Label50.Location = New System.Drawing.Point(360, 34)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(68, 13)
        Me.Label50.TabIndex = 10
        Me.Label50.Text = "Data Field 2:"
        '
        'Label47
        '
        Me.Label47.AutoSize = true
        Me.Label47.Location = New System.Drawing.Point(8, 6)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(87, 13)
        Me.Label47.TabIndex = 0
        Me.Label47.Text = "Interface Index:"
        '
        'cmbInterfaceBreakdownField2
        '
        Me.cmbInterfaceBreakdownField2.DisplayMember = "Name"
        Me.cmbInterfaceBreakdownField2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInterfaceBreakdownField2.FormattingEnabled = true
        Me.cmbInterfaceBreakdownField2.Location = New System.Drawing.Point(434, 31)
        Me.cmbInterfaceBreakdownField2.Name = "cmbInterfaceBreakdownField2"
        Me.cmbInterfaceBreakdownField2.Size = New System.Drawing.Size(121, 21)
        Me.cmbInterfaceBreakdownField2.TabIndex = 11
        Me.cmbInterfaceBreakdownField2.ValueMember = "ColumnName"
        '
        'hbarInterfaceBreakdown
        '
        Me.hbarInterfaceBreakdown.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hbarInterfaceBreakdown.LargeChange = 1
        Me.hbarInterfaceBreakdown.Location = New System.Drawing.Point(3, 729)
        Me.hbarInterfaceBreakdown.Name = "hbarInterfaceBreakdown"
        Me.hbarInterfaceBreakdown.Size = New System.Drawing.Size(1089, 22)
        Me.hbarInterfaceBreakdown.TabIndex = 3
        '
        'gbInterfaceBreakdownZoom
        '
        Me.gbInterfaceBreakdownZoom.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbInterfaceBreakdownZoom.BackColor = System.Drawing.SystemColors.Window
        Me.gbInterfaceBreakdownZoom.Controls.Add(Me.tbarInterfaceBreakdownZoom)
        Me.gbInterfaceBreakdownZoom.Controls.Add(Me.lblInterfaceBreakdownZoomOut)
        Me.gbInterfaceBreakdownZoom.Controls.Add(Me.lblInterfaceBreakdownZoomIn)
        Me.gbInterfaceBreakdownZoom.Location = New System.Drawing.Point(1059, 110)
        Me.gbInterfaceBreakdownZoom.Name = "gbInterfaceBreakdownZoom"
        Me.gbInterfaceBreakdownZoom.Size = New System.Drawing.Size(30, 141)
        Me.gbInterfaceBreakdownZoom.TabIndex = 2
        Me.gbInterfaceBreakdownZoom.TabStop = false
        '
        'tbarInterfaceBreakdownZoom
        '
        Me.tbarInterfaceBreakdownZoom.AutoSize = false
        Me.tbarInterfaceBreakdownZoom.BackColor = System.Drawing.SystemColors.Window
        Me.tbarInterfaceBreakdownZoom.LargeChange = 1
        Me.tbarInterfaceBreakdownZoom.Location = New System.Drawing.Point(3, 22)
        Me.tbarInterfaceBreakdownZoom.Name = "tbarInterfaceBreakdownZoom"
        Me.tbarInterfaceBreakdownZoom.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.tbarInterfaceBreakdownZoom.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.tbarInterfaceBreakdownZoom.RightToLeftLayout = true
        Me.tbarInterfaceBreakdownZoom.Size = New System.Drawing.Size(23, 104)
        Me.tbarInterfaceBreakdownZoom.TabIndex = 1
        Me.tbarInterfaceBreakdownZoom.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblInterfaceBreakdownZoomOut
        '
        Me.lblInterfaceBreakdownZoomOut.Font = New System.Drawing.Font("Verdana", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterfaceBreakdownZoomOut.ForeColor = System.Drawing.Color.DarkGray
        Me.lblInterfaceBreakdownZoomOut.Location = New System.Drawing.Point(8, 115)
        Me.lblInterfaceBreakdownZoomOut.Name = "lblInterfaceBreakdownZoomOut"
        Me.lblInterfaceBreakdownZoomOut.Size = New System.Drawing.Size(18, 18)
        Me.lblInterfaceBreakdownZoomOut.TabIndex = 2
        Me.lblInterfaceBreakdownZoomOut.Text = "-"
        '
        'lblInterfaceBreakdownZoomIn
        '
        Me.lblInterfaceBreakdownZoomIn.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInterfaceBreakdownZoomIn.ForeColor = System.Drawing.Color.DarkGray
        Me.lblInterfaceBreakdownZoomIn.Location = New System.Drawing.Point(6, 9)
        Me.lblInterfaceBreakdownZoomIn.Name = "lblInterfaceBreakdownZoomIn"
        Me.lblInterfaceBreakdownZoomIn.Size = New System.Drawing.Size(18, 18)
        Me.lblInterfaceBreakdownZoomIn.TabIndex = 0
        Me.lblInterfaceBreakdownZoomIn.Text = "+"
        '
        'zgInterfaceGraphBreakdown
        '
        Me.zgInterfaceGraphBreakdown.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.zgInterfaceGraphBreakdown.IsShowPointValues = true
        Me.zgInterfaceGraphBreakdown.Location = New System.Drawing.Point(3, 109)
        Me.zgInterfaceGraphBreakdown.Name = "zgInterfaceGraphBreakdown"
        Me.zgInterfaceGraphBreakdown.PointValueFormat = "n2"
        Me.zgInterfaceGraphBreakdown.ScrollGrace = 0R
        Me.zgInterfaceGraphBreakdown.ScrollMaxX = 0R
        Me.zgInterfaceGraphBreakdown.ScrollMaxY = 0R
        Me.zgInterfaceGraphBreakdown.ScrollMaxY2 = 0R
        Me.zgInterfaceGraphBreakdown.ScrollMinX = 0R
        Me.zgInterfaceGraphBreakdown.ScrollMinY = 0R
        Me.zgInterfaceGraphBreakdown.ScrollMinY2 = 0R
        Me.zgInterfaceGraphBreakdown.Size = New System.Drawing.Size(1089, 617)
        Me.zgInterfaceGraphBreakdown.TabIndex = 1
        '
        'tpInterfaceSampledData
        '
        Me.tpInterfaceSampledData.Controls.Add(Me.graphInterfaceSampledData)
        Me.tpInterfaceSampledData.Location = New System.Drawing.Point(4, 22)
        Me.tpInterfaceSampledData.Name = "tpInterfaceSampledData"
        Me.tpInterfaceSampledData.Padding = New System.Windows.Forms.Padding(3)
        Me.tpInterfaceSampledData.Size = New System.Drawing.Size(1095, 754)
        Me.tpInterfaceSampledData.TabIndex = 2
        Me.tpInterfaceSampledData.Text = "Sampled"
        Me.tpInterfaceSampledData.UseVisualStyleBackColor = true
        '
        'graphInterfaceSampledData
        '
        Me.graphInterfaceSampledData.DeviceID = 0
        Me.graphInterfaceSampledData.DeviceName = ""
        Me.graphInterfaceSampledData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.graphInterfaceSampledData.GraphType = MireVia.ucInterfaceSampledDataGraph.InterfaceSampledDataGraphTypes.NormalTable
        Me.graphInterfaceSampledData.Location = New System.Drawing.Point(3, 3)
        Me.graphInterfaceSampledData.LocationID = 0
        Me.graphInterfaceSampledData.Name = "graphInterfaceSampledData"
        Me.graphInterfaceSampledData.Size = New System.Drawing.Size(1089, 748)
        Me.graphInterfaceSampledData.TabIndex = 0
        '
        'tpInterfaceSampledDataHistorical
        '
        Me.tpInterfaceSampledDataHistorical.Controls.Add(Me.graphInterfaceSampledHistoricalData)
        Me.tpInterfaceSampledDataHistorical.Location = New System.Drawing.Point(4, 22)
        Me.tpInterfaceSampledDataHistorical.Name = "tpInterfaceSampledDataHistorical"
        Me.tpInterfaceSampledDataHistorical.Padding = New System.Windows.Forms.Padding(3)
        Me.tpInterfaceSampledDataHistorical.Size = New System.Drawing.Size(1095, 754)
        Me.tpInterfaceSampledDataHistorical.TabIndex = 3
        Me.tpInterfaceSampledDataHistorical.Text = "Sampled Historical"
        Me.tpInterfaceSampledDataHistorical.UseVisualStyleBackColor = true
        '
        'graphInterfaceSampledHistoricalData
        '
        Me.graphInterfaceSampledHistoricalData.DeviceID = 0
        Me.graphInterfaceSampledHistoricalData.DeviceName = ""
        Me.graphInterfaceSampledHistoricalData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.graphInterfaceSampledHistoricalData.GraphType = MireVia.ucInterfaceSampledDataHistoricalGraph.InterfaceHistoricalSampledDataGraphTypes.NormalTable
        Me.graphInterfaceSampledHistoricalData.Location = New System.Drawing.Point(3, 3)
        Me.graphInterfaceSampledHistoricalData.LocationID = 0
        Me.graphInterfaceSampledHistoricalData.Name = "graphInterfaceSampledHistoricalData"
        Me.graphInterfaceSampledHistoricalData.Size = New System.Drawing.Size(1089, 748)
        Me.graphInterfaceSampledHistoricalData.TabIndex = 0
        '
        'tpInterfaceHCSampledData
        '
        Me.tpInterfaceHCSampledData.Controls.Add(Me.graphInterfaceHCSampledData)
        Me.tpInterfaceHCSampledData.Location = New System.Drawing.Point(4, 22)
        Me.tpInterfaceHCSampledData.Name = "tpInterfaceHCSampledData"
        Me.tpInterfaceHCSampledData.Padding = New System.Windows.Forms.Padding(3)
        Me.tpInterfaceHCSampledData.Size = New System.Drawing.Size(1095, 754)
        Me.tpInterfaceHCSampledData.TabIndex = 4
        Me.tpInterfaceHCSampledData.Text = "HC Sampled"
        Me.tpInterfaceHCSampledData.UseVisualStyleBackColor = true
        '
        'graphInterfaceHCSampledData
        '
        Me.graphInterfaceHCSampledData.DeviceID = 0
        Me.graphInterfaceHCSampledData.DeviceName = ""
        Me.graphInterfaceHCSampledData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.graphInterfaceHCSampledData.GraphType = MireVia.ucInterfaceSampledDataGraph.InterfaceSampledDataGraphTypes.NormalTable
        Me.graphInterfaceHCSampledData.Location = New System.Drawing.Point(3, 3)
        Me.graphInterfaceHCSampledData.LocationID = 0
        Me.graphInterfaceHCSampledData.Name = "graphInterfaceHCSampledData"
        Me.graphInterfaceHCSampledData.Size = New System.Drawing.Size(1089, 748)
        Me.graphInterfaceHCSampledData.TabIndex = 0
        '
        'tpInterfaceHCSampledDataHistorical
        '
        Me.tpInterfaceHCSampledDataHistorical.Controls.Add(Me.graphInterfaceHCSampledHistoricalData)
        Me.tpInterfaceHCSampledDataHistorical.Location = New System.Drawing.Point(4, 22)
        Me.tpInterfaceHCSampledDataHistorical.Name = "tpInterfaceHCSampledDataHistorical"
        Me.tpInterfaceHCSampledDataHistorical.Padding = New System.Windows.Forms.Padding(3)
        Me.tpInterfaceHCSampledDataHistorical.Size = New System.Drawing.Size(1095, 754)
        Me.tpInterfaceHCSampledDataHistorical.TabIndex = 5
        Me.tpInterfaceHCSampledDataHistorical.Text = "HC Sampled Historical"
        Me.tpInterfaceHCSampledDataHistorical.UseVisualStyleBackColor = true
        '
        'graphInterfaceHCSampledHistoricalData
        '
        Me.graphInterfaceHCSampledHistoricalData.DeviceID = 0
        Me.graphInterfaceHCSampledHistoricalData.DeviceName = ""
        Me.graphInterfaceHCSampledHistoricalData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.graphInterfaceHCSampledHistoricalData.GraphType = MireVia.ucInterfaceSampledDataHistoricalGraph.InterfaceHistoricalSampledDataGraphTypes.NormalTable
        Me.graphInterfaceHCSampledHistoricalData.Location = New System.Drawing.Point(3, 3)
        Me.graphInterfaceHCSampledHistoricalData.LocationID = 0
        Me.graphInterfaceHCSampledHistoricalData.Name = "graphInterfaceHCSampledHistoricalData"
        Me.graphInterfaceHCSampledHistoricalData.Size = New System.Drawing.Size(1089, 748)
        Me.graphInterfaceHCSampledHistoricalData.TabIndex = 0
        '
        'tpStorageDetails
        '
        Me.tpStorageDetails.Controls.Add(Me.scStorageDetails)
        Me.tpStorageDetails.Location = New System.Drawing.Point(4, 22)
        Me.tpStorageDetails.Name = "tpStorageDetails"
        Me.tpStorageDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tpStorageDetails.Size = New System.Drawing.Size(1109, 786)
        Me.tpStorageDetails.TabIndex = 7
        Me.tpStorageDetails.Text = "Storage Details"
        Me.tpStorageDetails.UseVisualStyleBackColor = true
        '
        'scStorageDetails
        '
        Me.scStorageDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scStorageDetails.Location = New System.Drawing.Point(3, 3)
        Me.scStorageDetails.Name = "scStorageDetails"
        Me.scStorageDetails.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scStorageDetails.Panel1
        '
        Me.scStorageDetails.Panel1.Controls.Add(Me.scStorageDetailGraphs)
        '
        'scStorageDetails.Panel2
        '
        Me.scStorageDetails.Panel2.Controls.Add(Me.scStorageDetailsBottom)
        Me.scStorageDetails.Size = New System.Drawing.Size(1103, 780)
        Me.scStorageDetails.SplitterDistance = 399
        Me.scStorageDetails.SplitterWidth = 6
        Me.scStorageDetails.TabIndex = 2
        '
        'scStorageDetailGraphs
        '
        Me.scStorageDetailGraphs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scStorageDetailGraphs.Location = New System.Drawing.Point(0, 0)
        Me.scStorageDetailGraphs.Name = "scStorageDetailGraphs"
        '
        'scStorageDetailGraphs.Panel1
        '
        Me.scStorageDetailGraphs.Panel1.Controls.Add(Me.zgStorageSummary)
        '
        'scStorageDetailGraphs.Panel2
        '
        Me.scStorageDetailGraphs.Panel2.Controls.Add(Me.zgStorageTotalSize)
        Me.scStorageDetailGraphs.Size = New System.Drawing.Size(1103, 399)
        Me.scStorageDetailGraphs.SplitterDistance = 546
        Me.scStorageDetailGraphs.TabIndex = 1
        '
        'zgStorageSummary
        '
        Me.zgStorageSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.zgStorageSummary.Location = New System.Drawing.Point(0, 0)
        Me.zgStorageSummary.Name = "zgStorageSummary"
        Me.zgStorageSummary.ScrollGrace = 0R
        Me.zgStorageSummary.ScrollMaxX = 0R
        Me.zgStorageSummary.ScrollMaxY = 0R
        Me.zgStorageSummary.ScrollMaxY2 = 0R
        Me.zgStorageSummary.ScrollMinX = 0R
        Me.zgStorageSummary.ScrollMinY = 0R
        Me.zgStorageSummary.ScrollMinY2 = 0R
        Me.zgStorageSummary.Size = New System.Drawing.Size(546, 399)
        Me.zgStorageSummary.TabIndex = 0
        '
        'zgStorageTotalSize
        '
        Me.zgStorageTotalSize.Dock = System.Windows.Forms.DockStyle.Fill
        Me.zgStorageTotalSize.Location = New System.Drawing.Point(0, 0)
        Me.zgStorageTotalSize.Name = "zgStorageTotalSize"
        Me.zgStorageTotalSize.ScrollGrace = 0R
        Me.zgStorageTotalSize.ScrollMaxX = 0R
        Me.zgStorageTotalSize.ScrollMaxY = 0R
        Me.zgStorageTotalSize.ScrollMaxY2 = 0R
        Me.zgStorageTotalSize.ScrollMinX = 0R
        Me.zgStorageTotalSize.ScrollMinY = 0R
        Me.zgStorageTotalSize.ScrollMinY2 = 0R
        Me.zgStorageTotalSize.Size = New System.Drawing.Size(553, 399)
        Me.zgStorageTotalSize.TabIndex = 1
        '
        'scStorageDetailsBottom
        '
        Me.scStorageDetailsBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scStorageDetailsBottom.Location = New System.Drawing.Point(0, 0)
        Me.scStorageDetailsBottom.Name = "scStorageDetailsBottom"
        '
        'scStorageDetailsBottom.Panel1
        '
        Me.scStorageDetailsBottom.Panel1.Controls.Add(Me.pStorageDeviceDetails)
        '
        'scStorageDetailsBottom.Panel2
        '
        Me.scStorageDetailsBottom.Panel2.Controls.Add(Me.zgStorageBreakdown)
        Me.scStorageDetailsBottom.Size = New System.Drawing.Size(1103, 375)
        Me.scStorageDetailsBottom.SplitterDistance = 546
        Me.scStorageDetailsBottom.TabIndex = 3
        '
        'pStorageDeviceDetails
        '
        Me.pStorageDeviceDetails.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pStorageDeviceDetails.Controls.Add(Me.lvStorageDevices)
        Me.pStorageDeviceDetails.Controls.Add(Me.Label64)
        Me.pStorageDeviceDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pStorageDeviceDetails.Location = New System.Drawing.Point(0, 0)
        Me.pStorageDeviceDetails.Name = "pStorageDeviceDetails"
        Me.pStorageDeviceDetails.Size = New System.Drawing.Size(546, 375)
        Me.pStorageDeviceDetails.TabIndex = 3
        '
        'lvStorageDevices
        '
        Me.lvStorageDevices.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvchStorageColor, Me.lvchStorageIndex, Me.lvchStorageType, Me.lvchStorageDescription, Me.lvchStorageUnits, Me.lvchStorageSize, Me.lvchStorageUsed, Me.lvchStorageFailures})
        Me.lvStorageDevices.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvStorageDevices.FullRowSelect = true
        Me.lvStorageDevices.GridLines = true
        Me.lvStorageDevices.HideSelection = false
        Me.lvStorageDevices.Location = New System.Drawing.Point(0, 18)
        Me.lvStorageDevices.Name = "lvStorageDevices"
        Me.lvStorageDevices.Size = New System.Drawing.Size(544, 355)
        Me.lvStorageDevices.TabIndex = 1
        Me.lvStorageDevices.UseCompatibleStateImageBehavior = false
        Me.lvStorageDevices.View = System.Windows.Forms.View.Details
        '
        'lvchStorageColor
        '
        Me.lvchStorageColor.Text = ""
        Me.lvchStorageColor.Width = 15
        '
        'lvchStorageIndex
        '
        Me.lvchStorageIndex.Text = "Index"
        Me.lvchStorageIndex.Width = 44
        '
        'lvchStorageType
        '
        Me.lvchStorageType.Text = "Type"
        Me.lvchStorageType.Width = 90
        '
        'lvchStorageDescription
        '
        Me.lvchStorageDescription.Text = "Description"
        Me.lvchStorageDescription.Width = 200
        '
        'lvchStorageUnits
        '
        Me.lvchStorageUnits.Text = "Alloc Unit Size"
        Me.lvchStorageUnits.Width = 100
        '
        'lvchStorageSize
        '
        Me.lvchStorageSize.Text = "Size"
        Me.lvchStorageSize.Width = 100
        '
        'lvchStorageUsed
        '
        Me.lvchStorageUsed.Text = "Used"
        Me.lvchStorageUsed.Width = 100
        '
        'lvchStorageFailures
        '
        Me.lvchStorageFailures.Text = "Failures"
        Me.lvchStorageFailures.Width = 70
        '
        'Label64
        '
        Me.Label64.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label64.Location = New System.Drawing.Point(0, 0)
        Me.Label64.Margin = New System.Windows.Forms.Padding(3)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(544, 18)
        Me.Label64.TabIndex = 2
        Me.Label64.Text = "Storage Device Details"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'zgStorageBreakdown
        '
        Me.zgStorageBreakdown.Dock = System.Windows.Forms.DockStyle.Fill
        Me.zgStorageBreakdown.Location = New System.Drawing.Point(0, 0)
        Me.zgStorageBreakdown.Name = "zgStorageBreakdown"
        Me.zgStorageBreakdown.ScrollGrace = 0R
        Me.zgStorageBreakdown.ScrollMaxX = 0R
        Me.zgStorageBreakdown.ScrollMaxY = 0R
        Me.zgStorageBreakdown.ScrollMaxY2 = 0R
        Me.zgStorageBreakdown.ScrollMinX = 0R
        Me.zgStorageBreakdown.ScrollMinY = 0R
        Me.zgStorageBreakdown.ScrollMinY2 = 0R
        Me.zgStorageBreakdown.Size = New System.Drawing.Size(553, 375)
        Me.zgStorageBreakdown.TabIndex = 1
        '
        'TabPageCustomData
        '
        Me.TabPageCustomData.Controls.Add(Me.TabControlCustomDataDisplay)
        Me.TabPageCustomData.Controls.Add(Me.ButtonRefreshTemplates)
        Me.TabPageCustomData.Controls.Add(Me.ComboBoxCustomDataTemplate)
        Me.TabPageCustomData.Controls.Add(Me.Label76)
        Me.TabPageCustomData.Location = New System.Drawing.Point(4, 22)
        Me.TabPageCustomData.Name = "TabPageCustomData"
        Me.TabPageCustomData.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageCustomData.Size = New System.Drawing.Size(1109, 786)
        Me.TabPageCustomData.TabIndex = 9
        Me.TabPageCustomData.Text = "Custom Data"
        Me.TabPageCustomData.UseVisualStyleBackColor = true
        '
        'TabControlCustomDataDisplay
        '
        Me.TabControlCustomDataDisplay.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControlCustomDataDisplay.Controls.Add(Me.TabPageCustomDataCurrent)
        Me.TabControlCustomDataDisplay.Controls.Add(Me.TabPageHistoricalData)
        Me.TabControlCustomDataDisplay.Controls.Add(Me.TabPageCustomHistoricalDataGraph)
        Me.TabControlCustomDataDisplay.Location = New System.Drawing.Point(8, 38)
        Me.TabControlCustomDataDisplay.Name = "TabControlCustomDataDisplay"
        Me.TabControlCustomDataDisplay.SelectedIndex = 0
        Me.TabControlCustomDataDisplay.Size = New System.Drawing.Size(1085, 742)
        Me.TabControlCustomDataDisplay.TabIndex = 3
        '
        'TabPageCustomDataCurrent
        '
        Me.TabPageCustomDataCurrent.Controls.Add(Me.ButtonRefreshData)
        Me.TabPageCustomDataCurrent.Controls.Add(Me.ListViewCustomCurrentData)
        Me.TabPageCustomDataCurrent.Location = New System.Drawing.Point(4, 22)
        Me.TabPageCustomDataCurrent.Name = "TabPageCustomDataCurrent"
        Me.TabPageCustomDataCurrent.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageCustomDataCurrent.Size = New System.Drawing.Size(1077, 716)
        Me.TabPageCustomDataCurrent.TabIndex = 0
        Me.TabPageCustomDataCurrent.Text = "Current Data"
        Me.TabPageCustomDataCurrent.UseVisualStyleBackColor = true
        '
        'ButtonRefreshData
        '
        Me.ButtonRefreshData.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonRefreshData.Location = New System.Drawing.Point(950, 6)
        Me.ButtonRefreshData.Name = "ButtonRefreshData"
        Me.ButtonRefreshData.Size = New System.Drawing.Size(121, 23)
        Me.ButtonRefreshData.TabIndex = 4
        Me.ButtonRefreshData.Text = "Refresh Data"
        Me.ButtonRefreshData.UseVisualStyleBackColor = true
        '
        'ListViewCustomCurrentData
        '
        Me.ListViewCustomCurrentData.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewCustomCurrentData.Location = New System.Drawing.Point(6, 35)
        Me.ListViewCustomCurrentData.Name = "ListViewCustomCurrentData"
        Me.ListViewCustomCurrentData.Size = New System.Drawing.Size(1065, 675)
        Me.ListViewCustomCurrentData.TabIndex = 0
        Me.ListViewCustomCurrentData.UseCompatibleStateImageBehavior = false
        Me.ListViewCustomCurrentData.View = System.Windows.Forms.View.Details
        '
        'TabPageCustomHistoricalDataGraph
        '
        Me.TabPageCustomHistoricalDataGraph.Controls.Add(Me.ZedGraphControlCustomData)
        Me.TabPageCustomHistoricalDataGraph.Controls.Add(Me.GroupBoxCustonDataParameters)
        Me.TabPageCustomHistoricalDataGraph.Location = New System.Drawing.Point(4, 22)
        Me.TabPageCustomHistoricalDataGraph.Name = "TabPageCustomHistoricalDataGraph"
        Me.TabPageCustomHistoricalDataGraph.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageCustomHistoricalDataGraph.Size = New System.Drawing.Size(1077, 716)
    End Sub

End Class
