#Region " Imports "

Imports MireVia.modDBaseHelper
Imports MireVia.modMainHelper
Imports MireVia.modUtil
Imports System.Data
Imports ZedGraph
#End Region

Public Class ucInterfaceSampledDataGraph
#Region " Class Variables "

    Private _dbObject As db = Nothing
    ''' <summary>
    ''' X bounds of the bar slots and Y bounds of the data. Y starts at 0, so both zero lines are
    ''' always in range.
    ''' </summary>
    Private _graphStartIndex, _graphEndIndex As Integer, _graphYMin, _graphYMax As Double
    ''' <summary>
    ''' The width of the visible window in bar slots, derived from the track bar and _graphEndIndex.
    ''' </summary>
    Private _graphCurrentZoom As Integer

#End Region

#Region " Class Constructors "

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        If Not objdbfrm Is Nothing Then
            _dbObject = objdbfrm
        End If

        'Initialize the graph
        InitializeGraph()
    End Sub

    Public Sub New(ByVal argDeviceID As Integer, ByVal argDeviceName As String, ByVal argLocationID As Integer)
        ' InitializeGraph has already run with the default GraphType, so the HC title only appears
        ' once RefreshGraph sets it again.
        Me.New()
        Me.DeviceID = argDeviceID
        Me.DeviceName = argDeviceName
        Me.LocationID = argLocationID
    End Sub

#End Region

#Region " Class Properties "

    Public Property DeviceID() As Integer = 0
    Public Property LocationID() As Integer = 0
    Public Property DeviceName() As String = String.Empty
    Public Property GraphType() As InterfaceSampledDataGraphTypes = InterfaceSampledDataGraphTypes.NormalTable

#End Region

#Region " Class Methods (Public)"

    ' Initializes the graph with the axis labels, titles, and background color
    Public Sub InitializeGraph()
        Try
            If zgMainGraph IsNot Nothing AndAlso zgMainGraph.GraphPane IsNot Nothing Then
                zgMainGraph.GraphPane.Title.Text = "Interface " & If(Me.GraphType = InterfaceSampledDataGraphTypes.NormalTable, String.Empty, "HC ") & "Sampled Data Summary"
                zgMainGraph.GraphPane.YAxis.Title.Text = "Rate (bytes/sec)"
                zgMainGraph.GraphPane.XAxis.Title.Text = "Interface Index"
            End If
        Catch ex As Exception
            LogEvent("Error at 'ucInterfaceSampledDataGraph.vb -> InitializeGraph'.  Message: " & ex.Message)
        End Try
    End Sub

    ' Grabs the data from the database and gets the graph ready to display it
    Public Sub RefreshGraph()
        Try
            ' Inputs are disabled while the query runs, and the Finally block re-enables them even
            ' if the refresh fails.
            Me.gbGraphParameters.Enabled = False
            Me.hbarGraphHorizontalScroll.Enabled = False

            zgMainGraph.GraphPane.CurveList.Clear()
            zgMainGraph.GraphPane.GraphObjList.Clear()
            zgMainGraph.GraphPane.Title.Text = " "
            zgMainGraph.GraphPane.Chart.Fill = New Fill(Color.White)
            zgMainGraph.GraphPane.Fill = New Fill(Color.White)
            ' The old curves are wiped before querying. If no rows come back, the graph stays
            ' blank with an empty title.
            zgMainGraph.Invalidate()

            Dim bar As BarItem
            Dim rowData As DataRow
            Dim inOctets, outOctects As Double
            Dim dbReturnData As DataSet
            Dim interfaceIndexList As New List(Of String)
            Dim inOctetsList, outOctetsList As New List(Of Double)

            ' GraphType picks both the table and the column names, so the HC and normal variants
            ' share one query shape.
            Dim sqlTableName As String = If(Me.GraphType = InterfaceSampledDataGraphTypes.NormalTable, "probeinternal_sampledinterface", "probeinternal_hcsampledinterface")
            Dim ifInOctetsColumnName As String = If(Me.GraphType = InterfaceSampledDataGraphTypes.NormalTable, "ifInOctects", "HcInOctects")
            Dim ifOutOctetsColumnName As String = If(Me.GraphType = InterfaceSampledDataGraphTypes.NormalTable, "ifOutOctects", "HcOutOctects")

            Dim sqlCommand As String = "SELECT DISTINCT InterfaceIndex, " & ifInOctetsColumnName & ", " & ifOutOctetsColumnName &
                                        " FROM " & sqlTableName & " WHERE DeviceId = " & Me.DeviceID.ToString & " ORDER BY InterfaceIndex"
            ' _dbObject is set only when objdbfrm existed at construction. Otherwise this throws,
            ' and the Catch logs the error.
            dbReturnData = _dbObject.ExecuteDataTable(sqlCommand)

            ' The graph is only rebuilt when at least one row is returned.
            If dbReturnData IsNot Nothing AndAlso dbReturnData.Tables(0).Rows.Count > 0 Then
                For Each rowData In dbReturnData.Tables(0).Rows
                    inOctets = CDbl(rowData(ifInOctetsColumnName))
                    ' Outgoing rates are negated so the stacked bars show incoming above zero and
                    ' outgoing below it at each interface.
                    outOctects = -CDbl(rowData(ifOutOctetsColumnName))

                    interfaceIndexList.Add(rowData("InterfaceIndex").ToString)
                    inOctetsList.Add(inOctets)
                    outOctetsList.Add(outOctects)

                    ' The Y range widens to the largest incoming and most negative outgoing value.
                    If inOctets > _graphYMax Then
                        _graphYMax = inOctets
                    End If

                    If outOctects < _graphYMin Then
                        _graphYMin = outOctects
                    End If
                Next

                ' X values are Nothing, so positions come from the order of the rows, which are
                ' sorted by InterfaceIndex.
                bar = zgMainGraph.GraphPane.AddBar("InOctets", Nothing, inOctetsList.ToArray, Color.Transparent)
                bar.Bar.Fill = New Fill(New Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(3, 0), Color.LightSteelBlue, Color.DarkSlateBlue))

                bar = zgMainGraph.GraphPane.AddBar("OutOctets", Nothing, outOctetsList.ToArray, Color.Transparent)
                bar.Bar.Fill = New Fill(New Drawing2D.LinearGradientBrush(New Point(0, 0), New Point(1, 0), Color.IndianRed, Color.Maroon))

                _graphStartIndex = -1
                ' This is the bar count plus padding. Every zoom level is computed as a fraction
                ' of it, so it must be set before the zoom handler runs.
                _graphEndIndex = interfaceIndexList.Count + 2

                zgMainGraph.GraphPane.Title.Text = "Interface " & If(Me.GraphType = InterfaceSampledDataGraphTypes.NormalTable, String.Empty, "HC ") & "Sampled Data Summary"
                zgMainGraph.GraphPane.YAxis.Title.Text = "Rate (bytes/sec)"
                zgMainGraph.GraphPane.XAxis.Title.Text = "Interface Index"
                zgMainGraph.GraphPane.Margin.Right = 25
                ' Stacking puts each interface's in and out bars in one column. Because out is
                ' negative, it extends downward.
                zgMainGraph.GraphPane.BarSettings.Type = BarType.Stack
                zgMainGraph.GraphPane.XAxis.Scale.Min = _graphStartIndex
                zgMainGraph.GraphPane.XAxis.Scale.Max = _graphEndIndex
                zgMainGraph.GraphPane.YAxis.Scale.Min = _graphYMin
                zgMainGraph.GraphPane.YAxis.Scale.Max = _graphYMax
                zgMainGraph.GraphPane.XAxis.Scale.FontSpec.Size = 8
                zgMainGraph.GraphPane.XAxis.MajorGrid.IsVisible = Me.chkShowGridlines.Checked
                zgMainGraph.GraphPane.YAxis.MajorGrid.IsVisible = Me.chkShowGridlines.Checked
                zgMainGraph.GraphPane.YAxis.Type = AxisType.Linear
                zgMainGraph.GraphPane.XAxis.Type = AxisType.Text
                zgMainGraph.GraphPane.XAxis.Scale.BaseTic = 1.0
                zgMainGraph.GraphPane.XAxis.MajorTic.IsBetweenLabels = False
                zgMainGraph.GraphPane.XAxis.Scale.TextLabels = interfaceIndexList.ToArray()
                zgMainGraph.GraphPane.Chart.Fill = New Fill(Color.FromArgb(20, Color.Gainsboro), Color.FromArgb(50, 33, 150, 200), 90)
                zgMainGraph.GraphPane.Fill = New Fill(Color.FromArgb(250, 250, 255))
                zgMainGraph.GraphPane.Legend.IsVisible = Me.chkShowLegend.Checked
                zgMainGraph.AxisChange()

                ' The zoom width and scroll range depend on the new interface count, so they are
                ' recomputed here before the view is redrawn.
                tbarGraphZoom_ValueChanged(Me, New System.EventArgs)

                'Update the graph to remove white space
                UpdateGraph()
            End If
        Catch ex As Exception
            LogEvent("Error at 'ucInterfaceSampledDataGraph.vb -> RefreshGraph'.  Message: " & ex.Message)
        Finally
            Me.gbGraphParameters.Enabled = True
            Me.hbarGraphHorizontalScroll.Enabled = True
        End Try
    End Sub

#End Region

#Region " Class Methods (Private Functions)"

    Private Sub UpdateGraph()
        Try
            If zgMainGraph.GraphPane IsNot Nothing Then
                ' Set the x-axis min and max
                zgMainGraph.GraphPane.XAxis.Scale.Min = (Me.hbarGraphHorizontalScroll.Value * _graphCurrentZoom) - 0.5
                zgMainGraph.GraphPane.XAxis.Scale.Max = zgMainGraph.GraphPane.XAxis.Scale.Min + _graphCurrentZoom

                zgMainGraph.GraphPane.AxisChange()
                Me.Refresh()
            End If
        Catch ex As Exception
            LogEvent("Error at 'ucInterfaceSampledDataGraph.vb -> UpdateGraph'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub btnRefreshGraph_Click(sender As System.Object, e As System.EventArgs) Handles btnRefreshGraph.Click
        RefreshGraph()
    End Sub

    Private Sub zgMainGraph_MouseDoubleClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles zgMainGraph.MouseDoubleClick
        Try
            Dim objectNearestObjectIndex As Integer
            Dim foundObject As Object = Nothing

            'Check if we clicked over a bar first
            With zgMainGraph.GraphPane
                'Show them the nearest bar
                .FindNearestObject(e.Location, Graphics.FromImage(.GetImage), foundObject, objectNearestObjectIndex)

                'If the foundObject is a bar, then we know that we clicked on a bar
                If foundObject IsNot Nothing Then
                    'This will convert the (x,y) from pixel coordinates to scale coordinates
                    Dim unusedNodeCount As Double
                    Dim clickedLabelIndex As Double
                    .ReverseTransform(e.Location, clickedLabelIndex, unusedNodeCount)

                    ' With no X values given to AddBar, ZedGraph places the bars at positions
                    ' 1..n, so the rounded clicked position minus 1 indexes TextLabels. For
                    ' example, a click at 3.2 rounds to 3 and reports TextLabels(2).
                    Dim labelText As String = .XAxis.Scale.TextLabels(CInt(clickedLabelIndex) - 1)
                    RaiseEvent GraphBar_DoubleClick(labelText)
                End If
            End With
        Catch ex As Exception
            LogEvent("Error at 'ucInterfaceSampledDataGraph.vb -> zgMainGraph_MouseDoubleClick'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub tbarGraphZoom_ValueChanged(sender As Object, e As System.EventArgs) Handles tbarGraphZoom.ValueChanged
        Try
            If zgMainGraph.GraphPane IsNot Nothing Then
                ' Set the current zoom from the track bar
                Select Case tbarGraphZoom.Value
                    Case 10 ' Zoom in 1:1
                        _graphCurrentZoom = 1
                    Case 9 ' Zoom in 1:100
                        _graphCurrentZoom = CInt(_graphEndIndex * (1 / 100))
                    Case 8 ' Zoom in 1:20
                        _graphCurrentZoom = CInt(_graphEndIndex * (1 / 20))
                    Case 7 ' Zoom in 1:10
                        _graphCurrentZoom = CInt(_graphEndIndex * (1 / 10))
                    Case 6 ' Zoom in 1:5
                        _graphCurrentZoom = CInt(_graphEndIndex * (1 / 5))
                    Case 5 ' Zoom in 1:2.5
                        _graphCurrentZoom = CInt(_graphEndIndex * (1 / 2.5))
                    Case 4 ' Zoom in 3:5
                        _graphCurrentZoom = CInt(_graphEndIndex * (3 / 5))
                    Case 3 ' Zoom in 7:10
                        _graphCurrentZoom = CInt(_graphEndIndex * (7 / 10))
                    Case 2 ' Zoom in 4:5
                        _graphCurrentZoom = CInt(_graphEndIndex * (4 / 5))
                    Case 1 ' Zoom in 9:10
                        _graphCurrentZoom = CInt(_graphEndIndex * (9 / 10))
                    Case 0 ' Zoom out 1:(total delta)
                        _graphCurrentZoom = _graphEndIndex
                End Select
                ' Small fractions round down to 0 on short lists (an end index of 42 gives
                ' CInt(0.42) = 0), so at least one bar slot stays in view.
                If _graphCurrentZoom < 1 Then _graphCurrentZoom = 1

                ' Set the y-axis min and max
                zgMainGraph.GraphPane.YAxis.Scale.Min = _graphYMin
                zgMainGraph.GraphPane.YAxis.Scale.Max = _graphYMax

                ' Set the horizontal scroll range and set the value of the scroll bar back to minimum
                Me.hbarGraphHorizontalScroll.Minimum = 0
                ' The bar can scroll through one page per step. For example, with an end index of
                ' 42 and a zoom of 10, the pages are Ceiling(4.2) = 5, so Maximum is 4.
                ' LargeChange is 1, so the user can reach Maximum. A zoom of 0 is checked first so
                ' the division never runs on it.
                Me.hbarGraphHorizontalScroll.Maximum = If(_graphCurrentZoom = 0, 1, CInt(System.Math.Ceiling(_graphEndIndex / _graphCurrentZoom)) - 1)

                ' Stops weird jumping between the left and right most points
                If _graphCurrentZoom = _graphEndIndex Then
                    ' Fully zoomed out, everything fits on a single page, so scrolling is pinned
                    ' to 0.
                    Me.hbarGraphHorizontalScroll.Maximum = 0
                End If

                ' Stops weird jumping between the left and right most points
                If Me.hbarGraphHorizontalScroll.Value > Me.hbarGraphHorizontalScroll.Maximum Then
                    ' The old page may be past the new Maximum after zooming out. Assigning Value
                    ' raises ValueChanged, which already runs UpdateGraph once before the call
                    ' below.
                    Me.hbarGraphHorizontalScroll.Value = Me.hbarGraphHorizontalScroll.Maximum
                End If

                UpdateGraph()
            End If
        Catch ex As Exception
            LogEvent("Error at 'ucInterfaceSampledDataGraph.vb -> tbarGraphZoom_ValueChanged'.  Message: " & ex.Message)
        End Try
    End Sub

    Private Sub hbarGraphHorizontalScroll_ValueChanged(sender As Object, e As System.EventArgs) Handles hbarGraphHorizontalScroll.ValueChanged
        If zgMainGraph.GraphPane IsNot Nothing Then
            UpdateGraph()
        End If
    End Sub

    Private Sub GraphCheckboxParameters_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkShowGridlines.CheckedChanged, chkShowLegend.CheckedChanged

        'If the chkShowLegends was changed
        If sender.Equals(Me.chkShowLegend) Then
            'Check if theres a graph
            If zgMainGraph.GraphPane IsNot Nothing Then
                'Update the pane
                zgMainGraph.GraphPane.Legend.IsVisible = Me.chkShowLegend.Checked
                zgMainGraph.GraphPane.AxisChange()
                zgMainGraph.Invalidate()
            End If

            'If the show gridlines was changed
        ElseIf sender.Equals(Me.chkShowGridlines) Then
            'Check if theres a graph
            If zgMainGraph.GraphPane IsNot Nothing Then
                'Update the pane
                zgMainGraph.GraphPane.XAxis.MajorGrid.IsVisible = Me.chkShowGridlines.Checked
                zgMainGraph.GraphPane.YAxis.MajorGrid.IsVisible = Me.chkShowGridlines.Checked
                zgMainGraph.GraphPane.AxisChange()
                zgMainGraph.Invalidate()
            End If
        End If
    End Sub

    Private Sub GraphZoomInOut_Click(sender As Object, e As System.EventArgs) Handles lblGraphZoomUp.Click, lblGraphZoomDown.Click
        ' The track bar keeps its default range of 0 to 10. Here 10 is the closest zoom (one bar
        ' per page) and 0 shows everything.
        If sender Is lblGraphZoomUp AndAlso Me.tbarGraphZoom.Value < 10 Then
            ' Changing Value raises ValueChanged itself. The explicit call below also runs the
            ' handler when the value is already at a limit.
            Me.tbarGraphZoom.Value += 1

        ElseIf sender Is lblGraphZoomDown AndAlso Me.tbarGraphZoom.Value > 0 Then
            Me.tbarGraphZoom.Value -= 1
        End If

        tbarGraphZoom_ValueChanged(sender, New System.EventArgs)
    End Sub

    ' Handles adding bookmarks from the device graph screen to the main form
    Private Sub zgInterfaceGraphSummary_MenuBuilderEventHandler(control As ZedGraphControl,
                                                                  menuStrip As ContextMenuStrip,
                                                                  mousePt As Point,
                                                                  objState As ZedGraphControl.ContextMenuObjectState) Handles zgMainGraph.ContextMenuBuilder
        Try
            Dim objectNearestObjectIndex As Integer
            Dim foundObject As Object = Nothing

            'Check if we clicked over a bar first
            With zgMainGraph.GraphPane
                'Show them the nearest bar
                .FindNearestObject(mousePt, Graphics.FromImage(.GetImage), foundObject, objectNearestObjectIndex)

                'If the foundObject is a bar, then we know that we clicked on a bar
                If foundObject IsNot Nothing Then
                    Dim labelIndex As Double
                    Dim nodeCount As Double
                    'This will convert the (x,y) from pixel coordinates to scale coordinates
                    .ReverseTransform(mousePt, labelIndex, nodeCount)

                    'Only add the bookmark if its valid (valid bar data will have a label index that's > 0)
                    If labelIndex > 0 Then
                        ' The interface index is the label of the clicked bar, at position 1..n.
                        Dim interfaceIndex As String = .XAxis.Scale.TextLabels(CInt(labelIndex) - 1)
                        ' The bookmark menu item
                        Dim bookmarkMenuItem As New ToolStripMenuItem("Add to Bookmarks")

                        ' The handler for a click on our custom event
                        '  Use the labels from the graph to get the name of the interface index for the device ID
                        AddHandler bookmarkMenuItem.Click, _
                        Sub()
                            ' First check if a bookmark already exists
                            Dim bmtext As String = _dbObject.GetValue("SELECT BookmarkId FROM locationbookmarks WHERE LocationID = " & LocationID & " AND BookmarkType = 1 AND BookmarkData = '" & Me.DeviceID & "|" & interfaceIndex & "'", String.Empty)

                            ' Any value read back means a bookmark for this device and interface
                            ' already exists. The code treats String.Empty as none found.
                            If bmtext.Length > 0 Then
                                Dim result As DialogResult = MessageBox.Show("There already exists a bookmark for this device's interface index." & vbNewLine & vbNewLine & "Do you want to rename the current bookmark?", "Rename Existing Bookmark", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                                ' No or Cancel leaves the existing bookmark untouched.
                                If result <> Windows.Forms.DialogResult.Yes Then
                                    Exit Sub
                                End If
                            End If

                            'Get the name from the user
                            Dim BookmarkName As String = modMainHelper.InputBox("Enter a name for the bookmark.", "Bookmark Name", Me.DeviceName.Trim & " - Port: " & interfaceIndex, " "c, Nothing)
                            ' An empty name saves nothing.
                            If BookmarkName.Length > 0 Then
                                If bmtext = String.Empty Then
                                    _dbObject.Execute("INSERT INTO locationbookmarks (LocationId,BookmarkName,BookmarkType,BookmarkData) VALUES (" & LocationID & _
                                                                                                                   "," & CheckString(BookmarkName, ",", True) & _
                                                                                                                   "1,'" & _
                                                                                                                   Me.DeviceID & "|" & interfaceIndex & "')")
                                Else
                                    _dbObject.Execute("UPDATE locationbookmarks SET BookmarkName = " & CheckString(BookmarkName, ",", True) & " BookmarkData = '" & Me.DeviceID & "|" & interfaceIndex & "' WHERE BookmarkId = " & bmtext)
                                End If
                            End If
                        End Sub

                        ' Add the menu item onto the menu
                        menuStrip.Items.Add(bookmarkMenuItem)
                    End If
                End If
            End With
        Catch ex As Exception
            LogEvent("Error at 'frmNetDevice.vb -> zgInterfaceGraphSummary_MenuBuilderEventHandler'.  Message: " & ex.Message)
        End Try
    End Sub

#End Region

#Region " Event Handlers "

    ''' <summary>
    ''' Selects between the normal and HC sampled-interface tables and their octet columns.
    ''' </summary>
    Public Enum InterfaceSampledDataGraphTypes
        NormalTable = 0
        HCTable = 1
    End Enum

    ''' <summary>
    ''' Carries the axis label text, which is the InterfaceIndex value read from the database.
    ''' </summary>
    Public Event GraphBar_DoubleClick(ByVal argInterfaceIndex As String)

#End Region
End Class
