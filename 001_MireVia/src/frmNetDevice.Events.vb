''' <summary>
''' Handlers of the network device window: the SNMP v3 settings, the SNMP
''' walk tree, the printer list, the split bars and the zoom, scroll and display options of the
''' interface graphs.
''' </summary>
Partial Public Class frmNetDevice
    Inherits System.Windows.Forms.Form

#Region "SNMP settings"

    ''' <summary>
    ''' User name, passwords and methods count only for SNMP V3 (the third version).
    ''' </summary>
    Private Sub cbxSnmpVersions_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxSnmpVersions.SelectedIndexChanged
        Dim isV3 As Boolean = (cbxSnmpVersions.SelectedIndex = 2)
        If SNMPV3Controls Is Nothing Then SNMPV3Controls = New Control() {txtSnmpV3Username, txtSnmpV3AuthPassword, txtSnmpV3EncPassword, cbxSnmpV3AuthMethod, cbxSnmpV3EncMethod, chkSnmpV3ShowPasswords}
        For Each ctl As Control In SNMPV3Controls
            ctl.Enabled = isV3
        Next
    End Sub

    Private Sub chkSnmpV3ShowPasswords_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSnmpV3ShowPasswords.CheckedChanged
        txtSnmpV3AuthPassword.UseSystemPasswordChar = Not chkSnmpV3ShowPasswords.Checked
        txtSnmpV3EncPassword.UseSystemPasswordChar = Not chkSnmpV3ShowPasswords.Checked
    End Sub

    ''' <summary>
    ''' A user name keeps no blanks around it (the agent compares it as typed).
    ''' </summary>
    Private Sub txtSnmpV3Username_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles txtSnmpV3Username.Leave
        If txtSnmpV3Username.Text <> txtSnmpV3Username.Text.Trim() Then txtSnmpV3Username.Text = txtSnmpV3Username.Text.Trim()
    End Sub

#End Region

#Region "Refresh"

    ''' <summary>
    ''' Both Refresh buttons read the device again from the database.
    ''' </summary>
    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefresh.Click, btnCommonBarRefresh.Click
        LoadData()
    End Sub

    ''' <summary>
    ''' Stops loading the interface summary (the worker supports cancellation).
    ''' </summary>
    Private Sub btnInterfaceSummaryLoadCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInterfaceSummaryLoadCancel.Click
        If bgwInterfaceSummaryLoad.IsBusy Then bgwInterfaceSummaryLoad.CancelAsync()
    End Sub

#End Region

#Region "SNMP walk tree, printer list, split bars"

    ''' <summary>
    ''' The date picker counts only while "results since" is ticked.
    ''' </summary>
    Private Sub chkSnmpWalkResultsSince_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSnmpWalkResultsSince.CheckedChanged
        dtpSnmpWalkFromDate.Enabled = chkSnmpWalkResultsSince.Checked
    End Sub

    Private Sub btnSnmpWalkExpandAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSnmpWalkExpandAll.Click
        tvMIBWalkTree.ExpandAll()
    End Sub

    Private Sub btnSnmpWalkCollapseAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSnmpWalkCollapseAll.Click
        tvMIBWalkTree.CollapseAll()
    End Sub

    ''' <summary>
    ''' The description column takes the width the other columns leave.
    ''' </summary>
    Private Sub lvPrinterDetails_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lvPrinterDetails.SizeChanged
        Dim rest As Integer = lvPrinterDetails.ClientSize.Width
        For Each col As ColumnHeader In lvPrinterDetails.Columns
            If col IsNot lvchSupplyDescription Then rest -= col.Width
        Next
        If rest > 50 Then lvchSupplyDescription.Width = rest
    End Sub

    ''' <summary>
    ''' Highlight the bar of a split container while hovered so the resize handle is visible (as
    ''' the splitters of the other windows do).
    ''' </summary>
    Private Sub SplitContainer_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles scMainTab.MouseEnter, scPrinterDetails.MouseEnter, scSMNPExplorerContainer.MouseEnter, scStorageDetailGraphs.MouseEnter, scStorageDetails.MouseEnter, scStorageDetailsBottom.MouseEnter
        CType(sender, SplitContainer).BackColor = SystemColors.Highlight
    End Sub

    Private Sub SplitContainer_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles scMainTab.MouseLeave, scPrinterDetails.MouseLeave, scSMNPExplorerContainer.MouseLeave, scStorageDetailGraphs.MouseLeave, scStorageDetails.MouseLeave, scStorageDetailsBottom.MouseLeave
        CType(sender, SplitContainer).BackColor = SystemColors.Control
    End Sub

#End Region

#Region "Interface graphs"

    ''' <summary>
    ''' Shows the part of the graph that the zoom (track bar: 1 = all) and the scroll bar choose.
    ''' </summary>
    Private Sub ShowGraphWindow(ByVal graph As ZedGraph.ZedGraphControl, ByVal zoom As TrackBar, ByVal scroll As HScrollBar)
        Dim pane As ZedGraph.GraphPane = graph.GraphPane
        Dim xMin As Double = Double.MaxValue
        Dim xMax As Double = Double.MinValue
        For Each curve As ZedGraph.CurveItem In pane.CurveList
            For i As Integer = 0 To curve.Points.Count - 1
                xMin = Math.Min(xMin, curve.Points(i).X)
                xMax = Math.Max(xMax, curve.Points(i).X)
            Next
        Next
        If xMin >= xMax Then Exit Sub
        Dim level As Integer = Math.Max(1, zoom.Value - zoom.Minimum + 1)
        Dim span As Double = (xMax - xMin) / level
        ' The scroll bar runs over the part of the data that the window does not show.
        scroll.Enabled = (level > 1)
        Dim position As Double = 0
        If scroll.Maximum - scroll.LargeChange + 1 > scroll.Minimum Then position = (scroll.Value - scroll.Minimum) / (scroll.Maximum - scroll.LargeChange + 1 - scroll.Minimum)
        pane.XAxis.Scale.Min = xMin + (xMax - xMin - span) * Math.Min(1, Math.Max(0, position))
        pane.XAxis.Scale.Max = pane.XAxis.Scale.Min + span
        graph.AxisChange()
        graph.Invalidate()
    End Sub

    Private Sub tbarInterfaceSummaryZoom_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbarInterfaceSummaryZoom.ValueChanged, hbarInterfaceSummary.ValueChanged
        m_InterfaceGraphSummaryCurrentZoom = tbarInterfaceSummaryZoom.Value
        ShowGraphWindow(zgInterfaceGraphSummary, tbarInterfaceSummaryZoom, hbarInterfaceSummary)
    End Sub

    Private Sub tbarInterfaceBreakdownZoom_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbarInterfaceBreakdownZoom.ValueChanged, hbarInterfaceBreakdown.ValueChanged
        m_InterfaceGraphBreakdownCurrentZoom = tbarInterfaceBreakdownZoom.Value
        ShowGraphWindow(zgInterfaceGraphBreakdown, tbarInterfaceBreakdownZoom, hbarInterfaceBreakdown)
    End Sub

    Private Sub StepZoom(ByVal zoom As TrackBar, ByVal steps As Integer)
        zoom.Value = Math.Min(zoom.Maximum, Math.Max(zoom.Minimum, zoom.Value + steps))
    End Sub

    Private Sub lblInterfaceSummaryZoomIn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblInterfaceSummaryZoomIn.Click
        StepZoom(tbarInterfaceSummaryZoom, 1)
    End Sub

    Private Sub lblInterfaceSummaryZoomOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblInterfaceSummaryZoomOut.Click
        StepZoom(tbarInterfaceSummaryZoom, -1)
    End Sub

    Private Sub lblInterfaceBreakdownZoomIn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblInterfaceBreakdownZoomIn.Click
        StepZoom(tbarInterfaceBreakdownZoom, 1)
    End Sub

    Private Sub lblInterfaceBreakdownZoomOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblInterfaceBreakdownZoomOut.Click
        StepZoom(tbarInterfaceBreakdownZoom, -1)
    End Sub

    ''' <summary>
    ''' A double click on the summary graph shows all of it again.
    ''' </summary>
    Private Sub zgInterfaceGraphSummary_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles zgInterfaceGraphSummary.MouseDoubleClick
        tbarInterfaceSummaryZoom.Value = tbarInterfaceSummaryZoom.Minimum
    End Sub

    ''' <summary>
    ''' The window zooms with its own track bar, so the graph's menu offers no zoom of its own.
    ''' </summary>
    Private Sub zgInterfaceGraphSummary_ContextMenuBuilder(ByVal sender As ZedGraph.ZedGraphControl, ByVal menuStrip As ContextMenuStrip, ByVal mousePt As Point, ByVal objState As ZedGraph.ZedGraphControl.ContextMenuObjectState) Handles zgInterfaceGraphSummary.ContextMenuBuilder
        For i As Integer = menuStrip.Items.Count - 1 To 0 Step -1
            Select Case CStr(menuStrip.Items(i).Tag)
                Case "unzoom", "undo_all", "set_default"
                    menuStrip.Items.RemoveAt(i)
            End Select
        Next
    End Sub

    Private Sub ShowGridlines(ByVal graph As ZedGraph.ZedGraphControl, ByVal visible As Boolean)
        graph.GraphPane.XAxis.MajorGrid.IsVisible = visible
        graph.GraphPane.YAxis.MajorGrid.IsVisible = visible
        graph.Invalidate()
    End Sub

    Private Sub chkInterfaceSummaryGridlines_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkInterfaceSummaryGridlines.CheckedChanged
        ShowGridlines(zgInterfaceGraphSummary, chkInterfaceSummaryGridlines.Checked)
    End Sub

    Private Sub chkInterfaceBreakdownGridlines_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkInterfaceBreakdownGridlines.CheckedChanged
        ShowGridlines(zgInterfaceGraphBreakdown, chkInterfaceBreakdownGridlines.Checked)
    End Sub

    Private Sub chkInterfaceSummaryLegend_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkInterfaceSummaryLegend.CheckedChanged
        zgInterfaceGraphSummary.GraphPane.Legend.IsVisible = chkInterfaceSummaryLegend.Checked
        zgInterfaceGraphSummary.Invalidate()
    End Sub

    Private Sub chkInterfaceBreakdownLegend_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkInterfaceBreakdownLegend.CheckedChanged
        zgInterfaceGraphBreakdown.GraphPane.Legend.IsVisible = chkInterfaceBreakdownLegend.Checked
        zgInterfaceGraphBreakdown.Invalidate()
    End Sub

    ''' <summary>
    ''' Writes each point's value above it on the breakdown graph, or takes the labels away.
    ''' </summary>
    Private Sub chkInterfaceBreakdownPointLabels_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkInterfaceBreakdownPointLabels.CheckedChanged
        Dim pane As ZedGraph.GraphPane = zgInterfaceGraphBreakdown.GraphPane
        pane.GraphObjList.RemoveAll(Function(o) "PointLabel".Equals(o.Tag))
        If chkInterfaceBreakdownPointLabels.Checked Then
            For Each curve As ZedGraph.CurveItem In pane.CurveList
                For i As Integer = 0 To curve.Points.Count - 1
                    Dim pt As ZedGraph.PointPair = curve.Points(i)
                    Dim label As New ZedGraph.TextObj(pt.Y.ToString("N0"), pt.X, pt.Y, ZedGraph.CoordType.AxisXYScale, ZedGraph.AlignH.Center, ZedGraph.AlignV.Bottom)
                    label.FontSpec.Border.IsVisible = False
                    label.FontSpec.Fill.IsVisible = False
                    label.FontSpec.Size = 8
                    label.Tag = "PointLabel"
                    pane.GraphObjList.Add(label)
                Next
            Next
        End If
        zgInterfaceGraphBreakdown.Invalidate()
    End Sub

#End Region

End Class
