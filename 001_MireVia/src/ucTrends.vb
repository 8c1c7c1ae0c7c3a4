''' <summary>
''' Lets a user define, store and chart trend lines, each a time series queried from the database.
''' Trends are built in the editor and kept as rows in lstTrends. Simple mode offers fixed ticket
''' and time presets, and advanced mode offers any table column with an aggregate and an optional
''' operator. Each row's sub-items carry the source table, value expression, date column, both
''' fields, extra filter, label flag and mode. btnViewTrend_Click turns each row into a grouped
''' SELECT over the chosen date range and binds the result to Chart1 as an area series. A trend set
''' is stored as one SensorChecks row with QueryType 3, written with "|" and "||" separators by
''' btnSaveTrend_Click and parsed back by btnLoadTrend_Click, while DrawGraph paints the per-trend
''' arrays into a bitmap.
''' </summary>
Public Class ucTrends
    ''' <summary>
    ''' Rows are time buckets and columns are trends, sized by btnViewTrend_Click; DrawGraph reads
    ''' it and skips any cell that is zero or less.
    ''' </summary>
    Dim Values(,) As Integer
    ''' <summary>
    ''' Per trend, whether DrawGraph writes the numbers beside the line; taken from sub-item 7 of
    ''' each list row.
    ''' </summary>
    Dim ShowValues() As Boolean
    Dim Names() As String
    ''' <summary>
    ''' Per-trend top of the DrawGraph scale; larger values are clipped to it, and with normalising
    ''' on every trend is scaled against entry 0.
    ''' </summary>
    Dim MaxValue() As Integer
    ''' <summary>
    ''' Line and label colours for DrawGraph, copied from each list row's ForeColor.
    ''' </summary>
    Dim GColors() As Color
    Dim ScaleModifier As Integer

#Region " Windows Form Designer generated code "

    Private Sub ucTrends_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

    End Sub

#End Region

    Private Sub ucTrends_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' All setup is skipped when objdbfrm is Nothing, because every list here is filled from
        ' the database.
        If objdbfrm Is Nothing Then Exit Sub
        ' Calls the check box handler directly so the panels and cbxWhat match the initial mode
        ' before any user action.
        chkSimpleMode_CheckedChanged(Nothing, Nothing)

        Dim ar As ArrayList
        With cbxTrends
            .Items.Clear()
            ' Each item joins the trend name and its SensID with a CHAR(0) separator;
            ' GetIDFromCombo is later used on these items to get the SensID back.
            ar = objdbfrm.GetValues("Select Convert(CONCAT(Name,' ',CHAR(0),SensID) using latin1) From sensorchecks where querytype= 3 order by Name;")
            If Not ar Is Nothing Then .Items.AddRange(ar.ToArray)
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With
    End Sub


    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Try
            If txtTrendName.Text.Length > 0 Then
                ' In Save mode the row being edited is removed by the index that
                ' EditToolStripMenuItem_Click stored in btnAdd.Tag, and the rebuilt row is
                ' appended. An edited trend therefore moves to the end of the list.
                If btnAdd.Text = "Save" Then
                    lstTrends.Items.RemoveAt(CInt(btnAdd.Tag))
                End If
                ' Column layout that btnViewTrend_Click, EditToolStripMenuItem_Click and
                ' btnSaveTrend_Click all rely on: 1 source table, 2 value expression, 3 date
                ' column, 4 and 5 fields, 6 extra filter, 7 show values, 8 simple mode.
                With lstTrends.Items.Add(txtTrendName.Text)
                    .UseItemStyleForSubItems = True
                    .ForeColor = lblTrendcolor.FillColor
                    If chkSimpleMode.Checked Then
                        If cbxWhat.SelectedIndex = 0 Then
                            .SubItems.Add("Ticketdata")
                            ' These positions follow the order of the cbxField entries added in
                            ' cbxWhat_SelectedIndexChanged, so "New" (index 0) counts rows with
                            ' DataType=1.
                            Select Case cbxField.SelectedIndex
                                Case 0
                                    .SubItems.Add("SUM(DataType=1)")
                                Case 1
                                    .SubItems.Add("SUM(DataType=5)")
                                Case 2
                                    .SubItems.Add("SUM(DataType=6)")
                                Case 3
                                    .SubItems.Add("SUM(DataType=15)")
                                Case 4
                                    .SubItems.Add("SUM(DataType=17)")
                            End Select

                            .SubItems.Add(cbxDateToUse.Text)
                            .SubItems.Add("")
                            .SubItems.Add("")
                            .SubItems.Add("")
                            ' The Boolean becomes the text "True" or "False", which
                            ' btnViewTrend_Click compares with "False" and
                            ' EditToolStripMenuItem_Click reads back with CBool.
                            .SubItems.Add(chkShowValue.Checked)
                            .SubItems.Add(chkSimpleMode.Checked)
                        ElseIf cbxWhat.SelectedIndex = 1 Then
                            .SubItems.Add("Timeslips")
                            ' Adds up minutes and rounds to whole hours: 1 h 30 plus 0 h 45 gives
                            ' 90 + 45 = 135 minutes, 2.25, shown as 2.
                            .SubItems.Add("round(SUM((HOURS*60)+Mins)/60)")
                            .SubItems.Add(cbxDateToUse.Text)
                            .SubItems.Add("")
                            .SubItems.Add("")
                            ' Index 0 is the "All Time" entry, so it adds no category filter; any
                            ' other index filters on the selected category's ID.
                            If cbx2Field.SelectedIndex = 0 Then
                                .SubItems.Add("")
                            Else
                                .SubItems.Add("Category=" & GetIDFromCombo(cbx2Field))
                            End If
                            .SubItems.Add(chkShowValue.Checked)
                            .SubItems.Add(chkSimpleMode.Checked)
                        End If
                        ' Stores field index, second-field index and source index, which
                        ' EditToolStripMenuItem_Click splits on ":" to restore the simple-mode
                        ' selections.
                        .Tag = cbxField.SelectedIndex & ":" & cbx2Field.SelectedIndex & ":" & cbxWhat.SelectedIndex
                    Else
                        .SubItems.Add(cbxWhat.Text)
                        If cbxOper.SelectedIndex > 0 Then
                            ' Builds the aggregate text from the editor. For example, method SUM,
                            ' field Price, operator 3 and field Qty give "SUM(Price*Qty)";
                            ' GetOperator is only called for a chosen operator.
                            .SubItems.Add(cbxMethod.Text & "(" & cbxField.Text & GetOperator(cbxOper.SelectedIndex) & cbx2Field.Text & ")")
                        Else
                            .SubItems.Add(cbxMethod.Text & "(" & cbxField.Text & ")")
                        End If
                        .SubItems.Add(cbxDateToUse.Text)
                        .SubItems.Add(cbxField.Text)
                        .SubItems.Add(cbx2Field.Text)
                        .SubItems.Add(txtWhere.Text)
                        .SubItems.Add(chkShowValue.Checked)
                        .SubItems.Add(chkSimpleMode.Checked)
                        ' Advanced mode stores method, operator and source indices instead; the
                        ' edit handler reads only the first two.
                        .Tag = cbxMethod.SelectedIndex & ":" & cbxOper.SelectedIndex & ":" & cbxWhat.SelectedIndex
                    End If
                End With
                modMainHelper.setColumnWidth(lstTrends, 350)

                ' Clears the editor for the next trend and drops out of Save mode, but keeps the
                ' source, date column and frequency selections.
                btnAdd.Tag = ""
                btnAdd.Text = "Add"
                cbxMethod.SelectedIndex = 0
                cbxOper.SelectedIndex = 0
                cbxField.Text = ""
                cbx2Field.Text = ""
                txtTrendName.Text = ""
                chkShowValue.Checked = False
                lblTrendcolor.FillColor = Color.Blue
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Turns an index into operator text for the value expression. The case numbers must stay in
    ''' step with the order of the items in cbxOper; index 0 and unknown indices give an empty
    ''' string.
    ''' </summary>
    Private Function GetOperator(i As Integer) As String
        Select Case i
            Case 1 : Return "+"
            Case 2 : Return "-"
            Case 3 : Return "*"
            Case 4 : Return "\"
            Case 5 : Return "mod"
            Case 6 : Return "div"
            Case 7 : Return ">"
            Case 8 : Return "<"
            Case 9 : Return "<>"
            Case 10 : Return "="
            Case Else : Return ""
        End Select
    End Function
    Private Sub lblTrendcolor_Click(sender As Object, e As EventArgs) Handles lblTrendcolor.Click
        Try
            ' The click sender must be a Legend that exposes FillColor; the chosen colour becomes
            ' the ForeColor of the next added row. Cancelling the dialog leaves the colour
            ' unchanged.
            Dim l As Legend = DirectCast(sender, Legend)
            Dim cdlg As New ColorDialog
            cdlg.FullOpen = True
            cdlg.AllowFullOpen = True ' don´t forget this property
            If cdlg.ShowDialog = DialogResult.OK Then
                l.FillColor = cdlg.Color
            End If
        Catch
        End Try
    End Sub

    Private Sub btnViewTrend_Click(sender As Object, e As EventArgs) Handles btnViewTrend.Click
        If objdbfrm Is Nothing Then Exit Sub
        Try
            If lstTrends.Items.Count > 0 Then
                Dim result As System.Data.DataSet = Nothing
                Dim intervaltype As DateInterval

                ' The first dimension of Values is the number of whole intervals between the two
                ' dates, used as an upper bound, so there is one extra slot. Daily over 60 days
                ' gives DateDiff 60 and rows 0 to 60.
                Select Case cbxFreq.SelectedIndex
                    Case 0
                        intervaltype = DateInterval.Hour
                        ReDim Values(DateDiff(DateInterval.Hour, dtpFrom.Value, dtpTo.Value), lstTrends.Items.Count - 1) '0 bound arrays (X-1)
                    Case 1
                        intervaltype = DateInterval.Day
                        ReDim Values(DateDiff(DateInterval.Day, dtpFrom.Value, dtpTo.Value), lstTrends.Items.Count - 1)
                    Case 2
                        intervaltype = DateInterval.WeekOfYear
                        ReDim Values(DateDiff(DateInterval.WeekOfYear, dtpFrom.Value, dtpTo.Value), lstTrends.Items.Count - 1)
                    Case 3
                        intervaltype = DateInterval.Month
                        ReDim Values(DateDiff(DateInterval.Month, dtpFrom.Value, dtpTo.Value), lstTrends.Items.Count - 1)
                    Case 4
                        intervaltype = DateInterval.Quarter
                        ReDim Values(DateDiff(DateInterval.Quarter, dtpFrom.Value, dtpTo.Value), lstTrends.Items.Count - 1)
                    Case 5
                        intervaltype = DateInterval.Year
                        ReDim Values(DateDiff(DateInterval.Year, dtpFrom.Value, dtpTo.Value), lstTrends.Items.Count - 1)
                End Select
                ' The per-trend arrays are resized and refilled from the list on each view, so
                ' their order matches the list row order.
                ReDim MaxValue(lstTrends.Items.Count - 1)
                ReDim GColors(lstTrends.Items.Count - 1)
                ReDim ShowValues(lstTrends.Items.Count - 1)
                ReDim Names(lstTrends.Items.Count - 1)

                For i As Integer = 0 To lstTrends.Items.Count - 1
                    GColors(i) = lstTrends.Items(i).ForeColor
                    MaxValue(i) = 0
                    Names(i) = lstTrends.Items(i).Text
                    ShowValues(i) = CBool(lstTrends.Items(i).SubItems(7).Text)
                Next

                ' Removes the series from any earlier view, so each click rebuilds the chart from
                ' the current list.
                Chart1.Series.Dispose()
                Chart1.Series.Clear()
                Dim Running As Integer = 0
                For Each lvi As ListViewItem In lstTrends.Items
                    ' The date column is aliased EventDate and the expression is aliased Value.
                    ' The trailing comma is then trimmed so the FROM clause follows a clean select
                    ' list.
                    Dim sSQL As String = "Select " & lvi.SubItems(3).Text & " as `EventDate`, "
                    sSQL &= lvi.SubItems(2).Text & " as `Value`,"
                    sSQL = sSQL.TrimEnd(",")
                    sSQL &= " From " & lvi.SubItems(1).Text & " Where "
                    ' Both ends of the range are inclusive and use "yyyy-MM-dd HH:mm:ss" text, so
                    ' the date column is compared as a date-time string.
                    sSQL &= lvi.SubItems(3).Text & ">='" & dtpFrom.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'"
                    sSQL &= " AND "
                    sSQL &= lvi.SubItems(3).Text & "<='" & dtpTo.Value.ToString("yyyy-MM-dd HH:mm:ss") & "'"

                    ' The extra filter is only added when it is longer than one character, so an
                    ' empty or one-character value adds no condition.
                    If lvi.SubItems(6).Text.Length > 1 Then
                        sSQL &= " AND " & lvi.SubItems(6).Text
                    End If
                    ' With normalising on, or with no date column text, rows are not grouped, and
                    ' each matching row becomes its own point.
                    If chkNormalize.Checked = False Then
                        If cbxDateToUse.Text.Length > 0 Then
                            Select Case cbxFreq.SelectedIndex
                                Case 0
                                    ' Hourly buckets group by year, day of year and hour. The year
                                    ' is part of every grouping so the same day or week in
                                    ' different years stays separate.
                                    sSQL &= " Group By YEAR(" & lvi.SubItems(3).Text & "),DAYOFYEAR(" & lvi.SubItems(3).Text & "),HOUR(" & lvi.SubItems(3).Text & ")"
                                Case 1
                                    sSQL &= " Group By YEAR(" & lvi.SubItems(3).Text & "),DAYOFYEAR(" & lvi.SubItems(3).Text & ")"
                                Case 2
                                    sSQL &= " Group By YEAR(" & lvi.SubItems(3).Text & "),WEEKOFYEAR(" & lvi.SubItems(3).Text & ")"
                                Case 3
                                    sSQL &= " Group By YEAR(" & lvi.SubItems(3).Text & "),MONTH(" & lvi.SubItems(3).Text & ")"
                                Case 4
                                    sSQL &= " Group By YEAR(" & lvi.SubItems(3).Text & "),QUARTER(" & lvi.SubItems(3).Text & ")"
                                Case 5
                                    sSQL &= " Group By YEAR(" & lvi.SubItems(3).Text & ")"
                            End Select
                        End If
                    End If
                    ' The newest bucket comes first; the chart positions points by their EventDate
                    ' argument.
                    sSQL &= " Order by " & lvi.SubItems(3).Text & " DESC"
                    Dim cnt As Integer = 0
                    result = objdbfrm.ExecuteDataTable(sSQL)

                    ' A trend whose query returns nothing adds no series, so the chart can show
                    ' fewer series than the list has rows.
                    If result IsNot Nothing AndAlso result.Tables(0).Rows.Count > 0 Then
                        Try
                            Dim Trend As DevExpress.XtraCharts.Series = New DevExpress.XtraCharts.Series(lvi.Text, DevExpress.XtraCharts.ViewType.Area)
                            Chart1.Series.Add(Trend)
                            ' The first result column (EventDate) is the date-time argument and
                            ' the second (Value) is the numeric value.
                            Trend.DataSource = result.Tables(0)
                            Trend.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.DateTime
                            Trend.ArgumentDataMember = result.Tables(0).Columns(0).ColumnName
                            Trend.ValueScaleType = DevExpress.XtraCharts.ScaleType.Numerical
                            Trend.ValueDataMembers.AddRange(New String() {result.Tables(0).Columns(1).ColumnName})

                            Trend.Label.ResolveOverlappingMode = DevExpress.XtraCharts.ResolveOverlappingMode.HideOverlapped
                            If lvi.SubItems(7).Text = "False" Then
                                Trend.Label.Visible = False
                            Else
                                Trend.Label.Visible = True
                            End If

                            ' Sets the X-axis date step to match the grouping. Quarterly grouping
                            ' uses the Year unit, and yearly grouping keeps the axis default.
                            Select Case cbxFreq.SelectedIndex
                                Case 0
                                    DirectCast(DirectCast(Trend.View, DevExpress.XtraCharts.AreaSeriesView).AxisX, DevExpress.XtraCharts.Axis2D).DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Hour
                                Case 1
                                    DirectCast(DirectCast(Trend.View, DevExpress.XtraCharts.AreaSeriesView).AxisX, DevExpress.XtraCharts.Axis2D).DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Day
                                Case 2
                                    DirectCast(DirectCast(Trend.View, DevExpress.XtraCharts.AreaSeriesView).AxisX, DevExpress.XtraCharts.Axis2D).DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Week
                                Case 3
                                    DirectCast(DirectCast(Trend.View, DevExpress.XtraCharts.AreaSeriesView).AxisX, DevExpress.XtraCharts.Axis2D).DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Month
                                Case 4
                                    DirectCast(DirectCast(Trend.View, DevExpress.XtraCharts.AreaSeriesView).AxisX, DevExpress.XtraCharts.Axis2D).DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Year
                            End Select


                            DirectCast(DirectCast(Trend.View, DevExpress.XtraCharts.AreaSeriesView).AxisX, DevExpress.XtraCharts.Axis2D).Label.ResolveOverlappingMode = DevExpress.XtraCharts.AxisLabelResolveOverlappingMode.HideOverlapped
                            DirectCast(DirectCast(Trend.View, DevExpress.XtraCharts.AreaSeriesView).AxisY, DevExpress.XtraCharts.Axis2D).Label.ResolveOverlappingMode = DevExpress.XtraCharts.AxisLabelResolveOverlappingMode.HideOverlapped

                            ' The area takes the row's ForeColor, the same colour chosen in the
                            ' editor and kept when a trend is saved.
                            DirectCast(Trend.View, DevExpress.XtraCharts.AreaSeriesView).Color = lvi.ForeColor
                            DirectCast(Trend.View, DevExpress.XtraCharts.AreaSeriesView).Transparency = 135
                            DirectCast(Trend.View, DevExpress.XtraCharts.AreaSeriesView).MarkerOptions.Visible = True

                        Catch ex As Exception

                        End Try
                    End If
                    ' Disposal sits in its own Try so that a Nothing result does not stop the loop
                    ' before the next trend.
                    Try
                        result.Dispose()
                    Catch

                    End Try
                    result = Nothing
                    Running += 1
                Next

                Dim dg As DevExpress.XtraCharts.XYDiagram = DirectCast(Chart1.Diagram, DevExpress.XtraCharts.XYDiagram)
                ' MaxValue 100 is set either way. Only with chkMaxCaps checked is Auto turned off,
                ' so the Y axis stops at 100 instead of fitting the data.
                If chkMaxCaps.Checked Then
                    dg.AxisY.Range.MaxValue = 100
                    dg.AxisY.Range.Auto = False
                Else
                    dg.AxisY.Range.MaxValue = 100
                    dg.AxisY.Range.Auto = True
                End If
                dg.AxisY.Visible = True
                dg.AxisY.Label.ResolveOverlappingMode = DevExpress.XtraCharts.AxisLabelResolveOverlappingMode.HideOverlapped
                dg.AxisY.Label.Staggered = True

                dg.AxisX.Visible = True
                dg.AxisX.Label.ResolveOverlappingMode = DevExpress.XtraCharts.AxisLabelResolveOverlappingMode.HideOverlapped
                dg.AxisX.Label.Staggered = True

                dg.EnableAxisXZooming = True
                dg.EnableAxisYZooming = True

                Chart1.Legend.Visible = True
            End If
        Catch ex As Exception
            ' Any failure while building the view is logged and reported, and series added before
            ' the failure stay on the chart.
            g_Logger.LogEventHandler("btnViewTrend_Click", ex)
            MsgBox("Unable to view trend: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Paints the Values grid as GDI+ lines into an off-screen bitmap and then hands it to
    ''' pbxGraph. The plot area starts 50 px from the left and 10 px from the top and is 75 px
    ''' narrower and 40 px shorter than the bitmap.
    ''' </summary>
    Private Sub DrawGraph()
        Dim g As Graphics = Nothing
        Dim LastValue As Integer
        Try
            Dim StartWeekDay As Integer = CInt(dtpFrom.Value.DayOfWeek)

            ' Pixels per bucket, at least 1. For example, a 685 px box with UBound 60 gives (685 -
            ' 75) \ 60 = 10 px, and the bitmap is then 60 * 10 + 75 = 675 px wide.
            Dim PointWidth As Integer = Math.Max(1, (pbxGraph.Width - 75) \ UBound(Values))
            Dim memoryImage As Bitmap = New Bitmap(UBound(Values) * PointWidth + 75, pbxGraph.Height)
            g = Graphics.FromImage(memoryImage)
            g.Clear(BackColor)

            Dim stringFormat As StringFormat = New StringFormat
            stringFormat.FormatFlags = StringFormatFlags.DirectionVertical
            stringFormat.Alignment = StringAlignment.Center
            Dim font As Font = New Font("Arial", 8, FontStyle.Regular)
            Dim fontBrush As Brush = Brushes.White
            Dim yaxisfont As Font = New Font("Arial", 8, FontStyle.Regular)
            Dim yaxisfontBrush As Brush = Brushes.Black

            ' The gradient runs diagonally from gray to white across the control's own display
            ' rectangle and fills the whole bitmap; the plot rectangle is then painted black over
            ' it.
            Dim backgroundBrush As Brush = New System.Drawing.Drawing2D.LinearGradientBrush(Me.DisplayRectangle, Color.Gray, Color.White, System.Drawing.Drawing2D.LinearGradientMode.ForwardDiagonal)

            g.FillRectangle(New SolidBrush(Color.Black), New Rectangle(0, 0, memoryImage.Width, memoryImage.Height))

            g.FillRectangle(backgroundBrush, memoryImage.GetBounds(GraphicsUnit.Pixel))
            backgroundBrush.Dispose()
            Dim r As New RectangleF
            r.Width = memoryImage.Width
            r.Height = 20
            r.X = 0
            r.Y = 3

            g.FillRectangle(New SolidBrush(Color.Black), New Rectangle(50, 10, memoryImage.Width - 75, memoryImage.Height - 40))
            DrawBorder(g, New Rectangle(48, 8, memoryImage.Width - 71, memoryImage.Height - 36), BorderStyle.Fixed3D, True)

            g.DrawString("0", yaxisfont, yaxisfontBrush, 2, memoryImage.Height - 45)

            ' Five horizontal grid ticks at the left edge, each 20 % of the plot height apart,
            ' starting 32 px above the bottom.
            For i As Integer = 0 To 4
                g.DrawLine(New Pen(Color.Black, 1), 0, CInt(memoryImage.Height - 32 - i * ((memoryImage.Height - 40) * 0.2)), 50, CInt(memoryImage.Height - 32 - i * ((memoryImage.Height - 40) * 0.2)))
            Next

            Dim j As Integer = 1
            ' Thins out the X labels so they sit at least 16 px apart, using j = ceil(16 /
            ' PointWidth). With 10 px points, 16 \ 10 = 1 with a remainder of 6, so j = 2 and
            ' every second bucket is labelled.
            If PointWidth < 16 Then
                j = 16 \ PointWidth
                If (16 Mod PointWidth) > 0 Then j += 1
            End If
            Try

                Dim Point As Point
                For Running As Integer = 0 To UBound(Values, 2)

                    ' (0, 0) marks that no earlier point exists yet for this trend, so the first
                    ' positive value only sets the start point.
                    Point = New Point(0, 0)
                    ' Scale labels for the maximum and the half value are drawn for every trend,
                    ' stacked 14 px apart. With normalising on, only trend 0's are drawn, because
                    ' all trends share its scale.
                    If (chkNormalize.Checked = False And Running > 0) Or Running = 0 Then
                        g.DrawString(MaxValue(Running).ToString, yaxisfont, New SolidBrush(GColors(Running)), 4, 10 + (Running * 14))
                        g.DrawString((MaxValue(Running) \ 2).ToString, yaxisfont, New SolidBrush(GColors(Running)), 4, memoryImage.Height \ 2 - 32 + Running * 14)
                    End If
                    g.DrawString(Names(Running) & "=" & MaxValue(Running), font, New SolidBrush(GColors(Running)), 80 + (Running * 120), 15)

                    For i As Integer = 0 To UBound(Values)
                        ' Values of zero or less are skipped, so the line joins the nearest
                        ' positive neighbours across any gap.
                        If Values(i, Running) > 0 Then
                            If Point.X = 0 And Point.Y = 0 Then
                                If chkNormalize.Checked Then
                                    ' Height from the bottom of the plot: H - 30 - min(v, max) /
                                    ' max * (H - 40). With H = 300, max = 100 and v = 50, this
                                    ' gives 300 - 30 - 130 = 140.
                                    Point = New Point(i, memoryImage.Height - 30 - CInt(Math.Min(Values(i, Running), MaxValue(0)) / MaxValue(0) * (memoryImage.Height - 40)))
                                Else
                                    Point = New Point(i, memoryImage.Height - 30 - CInt(Math.Min(Values(i, Running), MaxValue(Running)) / MaxValue(Running) * (memoryImage.Height - 40)))
                                End If
                                LastValue = Values(i, Running)

                            Else
                                Dim Point2 As Point
                                If chkNormalize.Checked Then
                                    Point2 = New Point(i, memoryImage.Height - 30 - CInt(Math.Min(Values(i, Running), MaxValue(0)) / MaxValue(0) * (memoryImage.Height - 40)))
                                Else
                                    Point2 = New Point(i, memoryImage.Height - 30 - CInt(Math.Min(Values(i, Running), MaxValue(Running)) / MaxValue(Running) * (memoryImage.Height - 40)))
                                End If

                                g.DrawLine(New Pen(GColors(Running), 3), (Point.X * PointWidth + 50), Point.Y, (Point2.X * PointWidth + 50), Point2.Y)
                                ' Each segment labels its start value. The label is clamped to
                                ' stay inside the bitmap horizontally and between y = 11 and H -
                                ' 45 vertically.
                                If ShowValues(Running) Then g.DrawString(LastValue.ToString, font, fontBrush, Math.Min(Point.X * PointWidth + 45, memoryImage.Width - 40), Math.Max(11, Math.Min(memoryImage.Height - 45, Point.Y - 5)))

                                LastValue = Values(i, Running)

                                Point = Point2
                            End If
                        End If
                        ' Tick marks and labels are drawn only on the first trend's pass, so they
                        ' appear once and not once per trend.
                        If Running = 0 AndAlso i Mod j = 0 Then
                            If i > 0 Then g.DrawLine(New Pen(Color.Black, 1), (i * PointWidth + 43), memoryImage.Height, (i * PointWidth + 43), memoryImage.Height - 30)
                            'Draw X Labels as weekday initials
                            Dim sString As String = WeekdayName((i + StartWeekDay) Mod 7 + 1, False, FirstDayOfWeek.Sunday).Substring(0, 1).ToUpper
                            g.DrawString(sString, yaxisfont, yaxisfontBrush, (i * PointWidth + 44), memoryImage.Height - 21, stringFormat)
                        End If
                    Next
                    ' The segment loop only labels the start of each segment, so the final value
                    ' of each trend is written here after the loop.
                    If ShowValues(Running) Then g.DrawString(LastValue.ToString, font, fontBrush, Math.Min(Point.X * PointWidth + 45, memoryImage.Width - 35), Math.Max(11, Math.Min(memoryImage.Height - 45, Point.Y - 5)))
                Next
            Catch ex As Exception

            End Try
            r.Y = 60

            DrawBorder(g, New Rectangle(0, 0, memoryImage.Width, memoryImage.Height), BorderStyle.Fixed3D, False)

            ' The finished bitmap replaces whatever pbxGraph showed before.
            pbxGraph.Image = memoryImage

        Catch
        Finally
            g.Dispose()
        End Try

    End Sub

    Private Sub pbxGraph_Paint(sender As Object, e As PaintEventArgs)
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        Try
            If lstTrends.SelectedItems.Count > 0 Then
                ' Only the first selected row is removed.
                lstTrends.Items.RemoveAt(lstTrends.SelectedIndices(0))
            End If
        Catch
        End Try
    End Sub

    Private Sub EditToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditToolStripMenuItem.Click
        Try
            If lstTrends.SelectedItems.Count > 0 Then
                ' Sub-item 8 records whether the row was built in simple mode, which decides
                ' whether the editor is restored from Tag indices or from the stored texts.
                If CBool(lstTrends.SelectedItems(0).SubItems(8).Text) Then
                    ' The check box is set first because its handler rebuilds the cbxWhat items;
                    ' cbxWhat is set next because its handler refills cbxField and cbx2Field.
                    ' Reversing this order would select from lists that are then replaced.
                    chkSimpleMode.Checked = True
                    cbxWhat.SelectedIndex = lstTrends.SelectedItems(0).Tag.ToString.Split(":")(2)
                    ' Resetting to -1 first makes the next assignment raise SelectedIndexChanged
                    ' even when the stored index equals the current one.
                    cbxField.SelectedIndex = -1
                    cbxField.SelectedIndex = lstTrends.SelectedItems(0).Tag.ToString.Split(":")(0)
                    cbx2Field.SelectedIndex = -1
                    ' The second field list is filled only for the time source, so for tickets it
                    ' is empty and the stored index is not applied.
                    If cbx2Field.Items.Count > 0 Then
                        cbx2Field.SelectedIndex = lstTrends.SelectedItems(0).Tag.ToString.Split(":")(1)
                    End If
                Else
                    chkSimpleMode.Checked = False
                    cbxWhat.SelectedIndex = cbxWhat.Items.IndexOf(lstTrends.SelectedItems(0).SubItems(1).Text)
                    cbxField.Text = lstTrends.SelectedItems(0).SubItems(4).Text
                    cbx2Field.Text = lstTrends.SelectedItems(0).SubItems(5).Text
                    cbxMethod.SelectedIndex = lstTrends.SelectedItems(0).Tag.ToString.Split(":")(0)
                    cbxOper.SelectedIndex = lstTrends.SelectedItems(0).Tag.ToString.Split(":")(1)
                End If

                ' These assignments run after the combo events, which clear or default the name
                ' and date column, so the stored values are the ones that remain.
                txtTrendName.Text = lstTrends.SelectedItems(0).Text
                chkShowValue.Checked = CBool(lstTrends.SelectedItems(0).SubItems(7).Text)
                cbxDateToUse.Text = lstTrends.SelectedItems(0).SubItems(3).Text
                txtWhere.Text = lstTrends.SelectedItems(0).SubItems(6).Text
                lblTrendcolor.FillColor = lstTrends.SelectedItems(0).ForeColor
                btnAdd.Text = "Save"
                ' Save mode plus this index tells btnAdd_Click which row to replace.
                btnAdd.Tag = lstTrends.SelectedItems(0).Index

            End If
        Catch
        End Try
    End Sub

    Private Sub chkSimpleMode_CheckedChanged(sender As Object, e As EventArgs) Handles chkSimpleMode.CheckedChanged
        If objdbfrm Is Nothing Then Exit Sub
        Try
            ' Simple mode hides the method, operator, second field, date and filter panels and
            ' offers only the two preset sources. Advanced mode lists the database tables from
            ' "Show Tables".
            If chkSimpleMode.Checked Then
                pnlWhere.Visible = False
                pnlMethod.Visible = False
                Pnl2Field.Visible = False
                pnlOperator.Visible = False
                pnlDate.Visible = False
                cbxWhat.Items.Clear()
                cbxWhat.Items.Add("Tickets")
                cbxWhat.Items.Add("Time")
            Else
                pnlWhere.Visible = True
                pnlMethod.Visible = True
                Pnl2Field.Visible = True
                pnlOperator.Visible = True
                pnlDate.Visible = True
                cbxWhat.Items.Clear()
                cbxWhat.Items.AddRange(objdbfrm.GetValues("Show Tables").ToArray)
                cbxMethod.SelectedIndex = 0
                cbxOper.SelectedIndex = 0
            End If
            ' Each mode switch resets the range to the last 60 days and selects source index 1 and
            ' frequency index 1; in simple mode that source is "Time".
            dtpFrom.Value = Now.AddDays(-60)
            dtpTo.Value = Now
            Try
                If cbxWhat.Items.Count > 0 Then cbxWhat.SelectedIndex = 1
                If cbxFreq.Items.Count > 0 Then cbxFreq.SelectedIndex = 1
            Catch
            End Try
        Catch
        End Try
    End Sub

    Private Sub cbxWhat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxWhat.SelectedIndexChanged
        If objdbfrm Is Nothing Then Exit Sub
        Try
            txtTrendName.Text = ""
            If chkSimpleMode.Checked Then
                cbxField.Items.Clear()
                cbx2Field.Items.Clear()
                Pnl2Field.Visible = False
                ' Each source sets its own date column name. The tickets list gives five presets
                ' whose order must match the SUM(DataType=n) cases in btnAdd_Click.
                If cbxWhat.SelectedIndex = 0 Then
                    cbxDateToUse.Text = "TicketDataDate"
                    cbxField.Items.Add("New")
                    cbxField.Items.Add("Finished")
                    cbxField.Items.Add("Opened")
                    cbxField.Items.Add("Order Requests")
                    cbxField.Items.Add("Quote Requests")
                    cbxField.SelectedIndex = 0
                ElseIf cbxWhat.SelectedIndex = 1 Then
                    cbxDateToUse.Text = "Date"
                    cbxField.Items.Add("Time")
                    cbxField.SelectedIndex = 0
                    Pnl2Field.Visible = True
                    cbx2Field.Items.Clear()
                    ' The first entry carries ID 0 after a CHAR(0) separator, and btnAdd_Click
                    ' treats index 0 as "no category filter".
                    cbx2Field.Items.Add("All Time" & Chr(0) & "0")
                    cbx2Field.Items.AddRange(objCache.TimeCategorylist.ToArray)
                    cbx2Field.SelectedIndex = 0
                End If
            Else
                ' Typed text that is not one of the listed tables leaves the field lists as they
                ' are.
                If cbxWhat.Items.Contains(cbxWhat.Text) Then
                    cbxField.Items.Clear()
                    cbx2Field.Items.Clear()
                    cbxDateToUse.Items.Clear()
                    Dim result As System.Data.DataSet = objdbfrm.ExecuteDataTable("Describe " & cbxWhat.Text)
                    If result IsNot Nothing AndAlso result.Tables(0).Rows.Count > 0 Then
                        For Each dr As DataRow In result.Tables(0).Rows
                            ' Columns whose names end in "ID" are left out. Columns whose type
                            ' text contains lowercase "time" can also be picked as the date
                            ' column.
                            If dr(0).ToString.EndsWith("ID") = False Then
                                If dr(1).ToString.IndexOf("time") = -1 Then
                                    cbxField.Items.Add(dr(0).ToString)
                                    cbx2Field.Items.Add(dr(0).ToString)
                                Else
                                    cbxField.Items.Add(dr(0).ToString)
                                    cbx2Field.Items.Add(dr(0).ToString)
                                    cbxDateToUse.Items.Add(dr(0).ToString)
                                End If
                            End If
                        Next
                        Try
                            cbxField.SelectedIndex = 0
                            cbxDateToUse.SelectedIndex = 0
                        Catch

                        End Try
                    End If
                    Try
                        result.Dispose()
                    Catch
                    End Try
                    result = Nothing
                End If
            End If
        Catch ex As Exception
            g_Logger.LogEventHandler("ComboBox2_SelectedIndexChanged", ex)
        End Try
    End Sub

    Private Sub cbxField_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxField.SelectedIndexChanged
        Try
            ' The trend name defaults to the field name, but only when the user has not typed one.
            If txtTrendName.Text.Length = 0 Then txtTrendName.Text = cbxField.Text
        Catch
        End Try
    End Sub

    Private Sub btnNewTrend_Click(sender As Object, e As EventArgs) Handles btnNewTrend.Click
        Try
            lstTrends.Items.Clear()
            pbxGraph.Image = Nothing
            dtpFrom.Value = Now.AddDays(-60)
            dtpTo.Value = Now
            ' Setting the check box raises its handler only if the mode actually changes, so an
            ' editor already in simple mode keeps its current source selection.
            chkSimpleMode.Checked = True
        Catch
        End Try
    End Sub

    Private Sub btnLoadTrend_Click(sender As Object, e As EventArgs) Handles btnLoadTrend.Click
        If objdbfrm Is Nothing Then Exit Sub

        Try
            If cbxTrends.SelectedIndex > -1 Then
                Dim SensID As Integer = GetIDFromCombo(cbxTrends)

                Dim S As String = objdbfrm.GetValue("Select `SQL` from SensorChecks where SensID=" & SensID, "-9999")
                lstTrends.Items.Clear()

                ' Stored format is one record per trend ending in "||", with eleven "|"-separated
                ' fields: name, the eight sub-items, the Tag and the ARGB colour. The empty piece
                ' after the final "||" has no "|" and is skipped.
                If S.IndexOf("||") > -1 Then
                    Dim Items() As String = Split(S, "||")
                    For i As Integer = 0 To Items.Length - 1
                        Dim sItem As String = Items(i)
                        If sItem.IndexOf("|") > -1 Then
                            Dim Config() As String = sItem.Split("|")
                            ' Trim removes the space that btnSaveTrend_Click writes before each
                            ' separator. For example, Color.Blue is stored as " -16776961 " and
                            ' read back as blue.
                            With lstTrends.Items.Add(Config(0).Trim)
                                .SubItems.Add(Config(1).Trim)
                                .SubItems.Add(Config(2).Trim)
                                .SubItems.Add(Config(3).Trim)
                                .SubItems.Add(Config(4).Trim)
                                .SubItems.Add(Config(5).Trim)
                                .SubItems.Add(Config(6).Trim)
                                .SubItems.Add(Config(7).Trim)
                                .SubItems.Add(Config(8).Trim)
                                .Tag = Config(9).Trim
                                .ForeColor = Color.FromArgb(CInt(Config(10).Trim))
                            End With
                        End If
                    Next
                    ' The name is set before the Tag because the txtTrend TextChanged handler
                    ' resets btnSaveTrend.Tag to 0. The SensID kept here makes the next save
                    ' replace this stored trend.
                    txtTrend.Text = cbxTrends.Text
                    btnSaveTrend.Tag = SensID
                End If
            End If
        Catch
        End Try
    End Sub

    Private Sub btnSaveTrend_Click(sender As Object, e As EventArgs) Handles btnSaveTrend.Click
        If objdbfrm Is Nothing Then Exit Sub
        Try

            If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Dashtrend) = True Then
                If txtTrend.Text.Length > 1 And lstTrends.Items.Count > 0 Then
                    ' The name is saved with its first letter upper case and the rest lower case,
                    ' so "sales TREND" becomes "Sales trend"; QueryType 3 is what the trend lists
                    ' filter on.
                    Dim Sql As String = "Insert Into SensorChecks (Name,QueryType,`SQL`) Values(" & CheckString(UCase(txtTrend.Text.Substring(0, 1)) & LCase(txtTrend.Text.Substring(1)), ",", True) & "3,"
                    Dim SQL2 As String = ""
                    For Each lvi As ListViewItem In lstTrends.Items
                        ' Any "|" is stripped from every field so that stored text cannot break
                        ' the split in btnLoadTrend_Click.
                        SQL2 &= lvi.SubItems(0).Text.Replace("|", "") & " |"
                        SQL2 &= lvi.SubItems(1).Text.Replace("|", "") & " |"
                        SQL2 &= lvi.SubItems(2).Text.Replace("|", "") & " |"
                        SQL2 &= lvi.SubItems(3).Text.Replace("|", "") & " |"
                        SQL2 &= lvi.SubItems(4).Text.Replace("|", "") & " |"
                        SQL2 &= lvi.SubItems(5).Text.Replace("|", "") & " |"
                        SQL2 &= lvi.SubItems(6).Text.Replace("|", "") & " |"
                        SQL2 &= lvi.SubItems(7).Text.Replace("|", "") & " |"
                        SQL2 &= lvi.SubItems(8).Text.Replace("|", "") & " |"
                        SQL2 &= lvi.Tag.ToString.Replace("|", "") & " |"
                        SQL2 &= lvi.ForeColor.ToArgb.ToString.Replace("|", "") & " ||"
                    Next
                    Sql &= CheckString(SQL2, ");", True)

                    objdbfrm.Execute(Sql)
                    ' The new row is inserted first and only then is the loaded one deleted, so
                    ' saving a loaded trend gives it a new SensID. An unset Tag converts to 0 and
                    ' deletes nothing.
                    If CInt(btnSaveTrend.Tag) > 0 Then
                        objdbfrm.Execute("Delete From SensorChecks where SensID=" & btnSaveTrend.Tag.ToString)
                    End If
                    cbxTrends.Items.Clear()
                    cbxTrends.Items.AddRange(objdbfrm.GetValues("Select convert(CONCAT(Name,' ',CHAR(0),SensID) using latin1) From sensorchecks where querytype= 3 order by Name;").ToArray)
                    ' Clearing the name also resets btnSaveTrend.Tag to 0 through TextChanged, so
                    ' the next save creates a new entry.
                    txtTrend.Text = ""
                ElseIf lstTrends.Items.Count > 0 Then
                    MsgBox("Type a name to save this trend as.", MsgBoxStyle.Exclamation)
                Else
                    MsgBox("Must have a trend specified in order to save it.", MsgBoxStyle.Exclamation)
                End If
            Else
                MsgBox("You do not have Dashboard Trending permissions to save Trends", MsgBoxStyle.OkOnly)
            End If
        Catch ex As Exception
            g_Logger.LogEventHandler("btnSaveTrend_Click", ex)
            MsgBox("Unable to save trend: " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub btnDeleteTrend_Click(sender As Object, e As EventArgs) Handles btnDeleteTrend.Click
        If objdbfrm Is Nothing Then Exit Sub
        Try
            If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Dashtrend) = True Then
                If MsgBox("Delete Trend " & cbxTrends.Text, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ' Deletes the entry selected in cbxTrends, not the one last loaded, and then
                    ' reloads the list of saved trends.
                    objdbfrm.Execute("Delete From SensorChecks where SensID=" & GetIDFromCombo(cbxTrends))
                    cbxTrends.Items.Clear()
                    cbxTrends.Items.AddRange(objdbfrm.GetValues("Select convert(CONCAT(Name,' ',CHAR(0),SensID) using latin1) From sensorchecks where querytype= 3 order by Name;").ToArray)
                    txtTrend.Text = ""
                End If
            Else
                MsgBox("You do not have Dashboard Trending permissions to delete Trends", MsgBoxStyle.OkOnly)
            End If
        Catch
        End Try
    End Sub

    Private Sub txtTrend_TextChanged(sender As Object, e As EventArgs) Handles txtTrend.TextChanged
        ' Any name change detaches the editor from the loaded trend, so the next save inserts a
        ' new entry without deleting the old one.
        btnSaveTrend.Tag = 0
    End Sub

    Private Sub lstTrends_DoubleClick(sender As Object, e As EventArgs) Handles lstTrends.DoubleClick
        If lstTrends.SelectedItems.Count > 0 Then
            ' A double-click uses the same path as the Edit menu item.
            EditToolStripMenuItem.PerformClick()
        End If
    End Sub

    Private Sub lstTrends_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstTrends.SelectedIndexChanged
        EditToolStripMenuItem.Enabled = lstTrends.SelectedItems.Count > 0
        DeleteToolStripMenuItem.Enabled = lstTrends.SelectedItems.Count > 0
        ' Clearing the selection leaves Save mode, so the next Add appends a row instead of
        ' replacing the one that was being edited.
        If lstTrends.SelectedItems.Count = 0 Then
            btnAdd.Text = "Add"
        End If
    End Sub


End Class
