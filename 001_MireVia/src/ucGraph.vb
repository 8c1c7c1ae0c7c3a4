' Draws a DevExpress area chart of stored history for one object, chosen by a graph type: 1 for a
' data collector agent, 2 for computer statistics, 3 for a network device interface and 4 for a
' sensor check's own query. SetDataType or the setup dialog in DoGraphSetup fills the type, unit
' and value fields. DisplayData turns those fields into a query, an X axis unit and a Y maximum,
' and keeps the query in mSQL. RefreshData runs that query and makes one series per column after
' the first. Series colours come from mColors by index, and the Colors property saves and loads
' them as text. Each public method catches its own exceptions, so a failed step leaves the chart
' as it was or empty.
Imports DevExpress.XtraCharts
Imports System.Math
Public Class ucGraph
    Private mObjectID As String ' Set to ID of object being graphed
    ''' <summary>
    ''' Selects what to show inside a type: for type 2 "1", "2" or "3" picks the set of statistics,
    ''' and for type 3 it is the interface index.
    ''' </summary>
    Private mValue As String
    ''' <summary>
    ''' Holds a DateTimeMeasurementUnit value as an Integer; it also serves directly as the index of
    ''' the dialog's unit combo.
    ''' </summary>
    Private mUnit As Integer
    ''' <summary>
    ''' 0 means no graph has been set up yet, and DisplayData then opens the setup dialog; 1 to 4
    ''' pick the query family.
    ''' </summary>
    Private mType As Integer
    ''' <summary>
    ''' Holds the last query built by DisplayData so RefreshData can run it again; an empty string
    ''' leaves the chart without series.
    ''' </summary>
    Private mSQL As String
    Private Chart As ChartControl
    Private ColorCount As Integer
    Private mColorString As String
    ''' <summary>
    ''' Holds ARGB integers, where entry i colours series i; only entries 0 and 1 can be changed
    ''' from the dialog and the menu.
    ''' </summary>
    Private mColors As ArrayList
    Private mAxisUnit As DateTimeMeasurementUnit
    ''' <summary>
    ''' 0 means the Y axis range is automatic; any other value fixes the top of the axis.
    ''' </summary>
    Private mMaxYValue As Integer
    ''' <summary>
    ''' Sets four default series colours and a minute unit, then creates the chart in code and
    ''' attaches the designer's context menu to it, which needs InitializeComponent to run first.
    ''' </summary>
    Public Sub New(ByVal ID As String)
        InitializeComponent()

        mObjectID = ID
        mColors = New ArrayList
        mColors.Add(Color.FromArgb(255, 45, 159, 28).ToArgb)
        mColors.Add(Color.FromArgb(255, 236, 205, 32).ToArgb)
        mColors.Add(Color.FromArgb(255, 238, 147, 45).ToArgb)
        mColors.Add(Color.FromArgb(255, 225, 74, 23).ToArgb)
        mAxisUnit = DateTimeMeasurementUnit.Minute
        mMaxYValue = 100
        mUnit = DateTimeMeasurementUnit.Minute
        mValue = ""
        mSQL = ""
        mColorString = ""
        Chart = New ChartControl()
        Chart.ContextMenuStrip = ContextMenuStrip1
        Chart.Dock = DockStyle.Fill
        Me.Controls.Add(Chart)
    End Sub
    Public ReadOnly Property Value As String
        Get
            Return mValue
        End Get
    End Property
    Public ReadOnly Property Unit As Integer
        Get
            Return mUnit
        End Get
    End Property
    Public ReadOnly Property Type As Integer
        Get
            Return mType
        End Get
    End Property
    Public ReadOnly Property ID As String
        Get
            Return mObjectID
        End Get
    End Property
    ''' <summary>
    ''' The getter joins each non-empty entry and puts "|" after it, so entries A and B give "A|B|".
    ''' Setting that text back splits it into A, B and an empty entry, and SetColors skips the empty
    ''' one.
    ''' </summary>
    Public Property Colors As String
        Get
            mColorString = ""
            For Each c As String In mColors
                If c <> "" Then mColorString &= c & "|"
            Next
            Return mColorString
        End Get
        Set(ByVal value As String)
            mColorString = value
            mColors.Clear()
            mColors.AddRange(mColorString.Split("|"c))
            SetColors()
        End Set
    End Property
    ''' <summary>
    ''' Val reads only the leading number of the text, so "12abc" becomes 12 and "abc" becomes 0.
    ''' The invariant culture keeps a "." decimal point whatever the locale, so the text put into a
    ''' query is always a number.
    ''' </summary>
    Private Function SqlNum(ByVal value As String) As String
        Return Val(value).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function
    ''' <summary>
    ''' Applies the stored colours to the series that already exist, matched by index; a colour with
    ''' no series of that index is kept for the next RefreshData.
    ''' </summary>
    Public Sub SetColors()
        Try
            For idx As Integer = 0 To mColors.Count - 1
                If mColors(idx).ToString <> "" And Chart.Series.Count > idx Then
                    Dim s As Series = Chart.Series.Item(idx)
                    ' RefreshData creates every series with ViewType.Area, which is why the view
                    ' can be cast to AreaSeriesView.
                    CType(s.View, AreaSeriesView).Color = Color.FromArgb(mColors(idx))
                    s = Nothing
                End If
            Next
        Catch ex As Exception
            'Ignore
        End Try
    End Sub
    ''' <summary>
    ''' Only stores the three settings and does not redraw; the caller must call DisplayData after
    ''' it.
    ''' </summary>
    Public Sub SetDataType(ByVal Value As String, ByVal Unit As Integer, ByVal Type As Integer)
        Try
            mValue = Value
            mUnit = Unit
            mType = Type
        Catch ex As Exception
        End Try
    End Sub
    Public Sub DoGraphSetup()
        Try
            Using cfg As New frmGraphConfig()

                ' The combo lists types from 1 upward, so index is type minus one, and Max keeps
                ' an unset type of 0 at index 0.
                cfg.cbxType.SelectedIndex = Max(0, mType - 1)
                ' Using the unit as the index means the combo's entries must follow the numbering
                ' of DateTimeMeasurementUnit.
                cfg.cbxDateUnit.SelectedIndex = mUnit
                cfg.lColor1.FillColor = Color.FromArgb(mColors(0))
                cfg.lColor2.FillColor = Color.FromArgb(mColors(1))
                cfg.Loading = False
                cfg.StartPosition = FormStartPosition.CenterParent
                ' An ID of "0" means no object has been chosen, so the object combos are left
                ' without a selection.
                If mObjectID <> "0" Then
                    Select Case mType
                        Case 1
                            ' For type 1 the ID is an agent, so its client, location and computer
                            ' come from Computers joined to Agents.
                            cfg.cbxClients.SelectedIndex = FindInCombo(cfg.cbxClients, CInt(objdbfrm.GetValue("Select Computers.ClientID From Computers Join Agents Using (ComputerID) Where AgentID=" & SqlNum(mObjectID), "-9999")), -1)
                            cfg.cbxLocations.SelectedIndex = FindInCombo(cfg.cbxLocations, CInt(objdbfrm.GetValue("Select Computers.LocationID From Computers Join Agents Using (ComputerID) Where AgentID=" & SqlNum(mObjectID), "-9999")), -1)
                            cfg.cbxComputers.SelectedIndex = FindInCombo(cfg.cbxComputers, CInt(objdbfrm.GetValue("Select Computers.ComputerID From Computers Join Agents Using (ComputerID) Where AgentID=" & SqlNum(mObjectID), "-9999")), -1)
                            cfg.cbxMonitor.SelectedIndex = FindInCombo(cfg.cbxMonitor, CInt(mObjectID), -1)
                        Case 2
                            cfg.cbxClients.SelectedIndex = FindInCombo(cfg.cbxClients, CInt(objdbfrm.GetValue("Select ClientID From Computers Where ComputerID=" & SqlNum(mObjectID), "-9999")), -1)
                            cfg.cbxLocations.SelectedIndex = FindInCombo(cfg.cbxLocations, CInt(objdbfrm.GetValue("Select LocationID From Computers Where ComputerID=" & SqlNum(mObjectID), "-9999")), -1)
                            cfg.cbxComputers.SelectedIndex = FindInCombo(cfg.cbxComputers, CInt(mObjectID), -1)
                            ' mValue "1" selects index 0. An empty mValue makes CInt throw, and
                            ' the outer Catch then ends the method without showing the dialog.
                            cfg.cbxData.SelectedIndex = CInt(mValue) - 1
                        Case 3
                            ' The device row holds only a LocationID, so the client comes through
                            ' the Locations join.
                            cfg.cbxClients.SelectedIndex = FindInCombo(cfg.cbxClients, CInt(objdbfrm.GetValue("Select ClientID From NetworkDevices Join Locations Using (LocationID) Where DeviceID=" & SqlNum(mObjectID), "-9999")), -1)
                            cfg.cbxLocations.SelectedIndex = FindInCombo(cfg.cbxLocations, CInt(objdbfrm.GetValue("Select LocationID From NetworkDevices Where DeviceID=" & SqlNum(mObjectID), "-9999")), -1)
                            cfg.cbxDevice.SelectedIndex = FindInCombo(cfg.cbxDevice, CInt(mObjectID), -1)
                            cfg.cbxInterface.SelectedIndex = CInt(mValue) - 1
                        Case 4
                            cfg.cbxTrends.SelectedIndex = FindInCombo(cfg.cbxTrends, CInt(mObjectID), -1)
                    End Select
                End If
                ' When the user confirms, the dialog's choices replace the stored state with the
                ' reverse of the mappings used above, so the type becomes the index plus one.
                If cfg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    mType = cfg.cbxType.SelectedIndex + 1
                    mUnit = cfg.cbxDateUnit.SelectedIndex
                    mColors(0) = cfg.lColor1.FillColor.ToArgb
                    mColors(1) = cfg.lColor2.FillColor.ToArgb
                    Select Case mType
                        Case 1
                            ' The stored ID follows the combo that belongs to the chosen type, so
                            ' switching type replaces the object.
                            mObjectID = GetIDFromCombo(cfg.cbxMonitor).ToString
                        Case 2
                            mObjectID = GetIDFromCombo(cfg.cbxComputers).ToString
                            mValue = (cfg.cbxData.SelectedIndex + 1).ToString
                        Case 3
                            mObjectID = GetIDFromCombo(cfg.cbxDevice).ToString
                            mValue = (cfg.cbxInterface.SelectedIndex + 1).ToString
                        Case 4
                            mObjectID = GetIDFromCombo(cfg.cbxTrends).ToString
                    End Select
                    ' Redraws at once with the new settings; after Cancel nothing changes.
                    DisplayData()
                End If
            End Using
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Builds mSQL, mAxisUnit and mMaxYValue from the type, unit and value, then hands off to
    ''' RefreshData. With type 0 it opens the setup dialog instead, which calls back here only after
    ''' OK.
    ''' </summary>
    Public Sub DisplayData()
        Try
            Dim sql As String
            If mType = 0 Then
                DoGraphSetup()
                Exit Sub
            End If
            ColorCount = 1
            Select Case mType
                Case 1 ' Monitor
                    ' The collector's value name becomes the column alias, and RefreshData uses
                    ' that alias as the series name shown in the legend.
                    Dim fld As String = objdbfrm.GetValue("Select ValueName From Datacollectors Where AgentID=" & SqlNum(mObjectID), "-9999")
                    ' A monitor graph has its Y axis capped at the collector's MaxValue.
                    mMaxYValue = CInt(objdbfrm.GetValue("Select `MaxValue` From Datacollectors Where AgentID=" & SqlNum(mObjectID), "-9999"))
                    ' The raw per-event table is the default; the unit cases below replace it for
                    ' day and longer units.
                    sql = "SELECT EventDate,VALUE as `" & fld & "` FROM H_AgentData WHERE AgentID=" & SqlNum(mObjectID) & " ORDER BY EventDate DESC"
                    ' Only the units listed here set mAxisUnit. Any other unit keeps the raw table and
                    ' the axis unit from the previous graph.
                    Select Case mUnit
                        Case DateTimeMeasurementUnit.Hour
                            mAxisUnit = DateTimeMeasurementUnit.Hour
                        Case DateTimeMeasurementUnit.Minute
                            mAxisUnit = DateTimeMeasurementUnit.Minute
                        Case DateTimeMeasurementUnit.Day
                            sql = "SELECT EventDate,VALUE as `" & fld & "`  FROM H_AgentDataDaily WHERE AgentID=" & SqlNum(mObjectID) & " ORDER BY EventDate DESC"
                            mAxisUnit = DateTimeMeasurementUnit.Day
                        Case DateTimeMeasurementUnit.Week
                            ' Weekly rows store YEAR and WEEK, and MAKEDATE turns WEEK*7 into a
                            ' day of that year, so week 10 is plotted at day 70.
                            sql = "SELECT MAKEDATE(YEAR,WEEK*7),VALUE as `" & fld & "`  FROM H_AgentDataWeekly WHERE AgentID=" & SqlNum(mObjectID) & " ORDER BY YEAR DESC,WEEK DESC"
                            mAxisUnit = DateTimeMeasurementUnit.Week
                        Case DateTimeMeasurementUnit.Month
                            ' Monthly rows are plotted on the first of their month: MONTH 3 builds
                            ' '01,3,YEAR', which '%d,%m,%Y' reads as 1 March of that year.
                            sql = "SELECT STR_TO_DATE(CONCAT('01,',MONTH,',',YEAR),'%d,%m,%Y'),VALUE as `" & fld & "`  FROM H_AgentDataMonthly WHERE AgentID=" & SqlNum(mObjectID) & " ORDER BY YEAR DESC,MONTH DESC"
                            mAxisUnit = DateTimeMeasurementUnit.Month
                        Case DateTimeMeasurementUnit.Year
                            ' Yearly rows are all plotted on 1 December of their year.
                            sql = "SELECT STR_TO_DATE(CONCAT('01,12,',YEAR),'%d,%m,%Y'),VALUE as `" & fld & "`  FROM H_AgentDataYearly WHERE AgentID=" & SqlNum(mObjectID) & " ORDER BY YEAR DESC"
                            mAxisUnit = DateTimeMeasurementUnit.Year
                    End Select
                    mSQL = sql
                Case 2
                    sql = ""
                    ColorCount = 2
                    ' A value other than "1", "2" or "3" leaves sql empty, so RefreshData clears
                    ' the chart and draws nothing.
                    Select Case mValue
                        Case "1" ' Network Stats
                            ' Byte counts have no fixed top, so the Y axis scales to them.
                            mMaxYValue = 0
                            Select Case mUnit
                                Case DateTimeMeasurementUnit.Week
                                    sql = "SELECT MAKEDATE(YEAR,WEEK*7),DataIn as `In Bytes`,DataOut as `Out Bytes` FROM H_ComputerStatsWeekly WHERE ComputerID=" & SqlNum(mObjectID) & " ORDER BY YEAR DESC,WEEK DESC"
                                    mAxisUnit = DateTimeMeasurementUnit.Week
                                Case DateTimeMeasurementUnit.Month
                                    sql = "SELECT STR_TO_DATE(CONCAT('01,',MONTH,',',YEAR),'%d,%m,%Y'),DataIn as `In Bytes`,DataOut as `Out Bytes` FROM H_ComputerStatsMonthly WHERE ComputerID=" & SqlNum(mObjectID) & " ORDER BY YEAR DESC,MONTH DESC"
                                    mAxisUnit = DateTimeMeasurementUnit.Month
                                Case DateTimeMeasurementUnit.Year
                                    sql = "SELECT STR_TO_DATE(CONCAT('01,12,',YEAR),'%d,%m,%Y'),DataIn as `In Bytes`,DataOut as `Out Bytes` FROM H_ComputerStatsYearly WHERE ComputerID=" & SqlNum(mObjectID) & " ORDER BY YEAR DESC"
                                    mAxisUnit = DateTimeMeasurementUnit.Year
                                ' Hour, minute and day units all read the daily table and label
                                ' the axis in days.
                                Case Else
                                    sql = "SELECT EventDate,DataIn as `In Bytes`,DataOut as `Out Bytes` FROM H_ComputerStatsDaily WHERE ComputerID=" & SqlNum(mObjectID) & " ORDER BY EventDate DESC"
                                    mAxisUnit = DateTimeMeasurementUnit.Day
                            End Select
                        Case "2" 'Computer Stats
                            ' CPU and memory usage are plotted against a fixed top of 100.
                            mMaxYValue = 100
                            Select Case mUnit
                                Case DateTimeMeasurementUnit.Week
                                    sql = "SELECT MAKEDATE(YEAR,WEEK*7),CPU as `CPU Usage`,MEM as `Memory Usage` FROM H_ComputerStatsWeekly WHERE ComputerID=" & SqlNum(mObjectID) & " ORDER BY YEAR DESC,WEEK DESC"
                                    mAxisUnit = DateTimeMeasurementUnit.Week
                                Case DateTimeMeasurementUnit.Month
                                    sql = "SELECT STR_TO_DATE(CONCAT('01,',MONTH,',',YEAR),'%d,%m,%Y'),CPU as `CPU Usage`,MEM as `Memory Usage` FROM H_ComputerStatsMonthly WHERE ComputerID=" & SqlNum(mObjectID) & " ORDER BY YEAR DESC,MONTH DESC"
                                    mAxisUnit = DateTimeMeasurementUnit.Month
                                Case DateTimeMeasurementUnit.Year
                                    sql = "SELECT STR_TO_DATE(CONCAT('01,12,',YEAR),'%d,%m,%Y'),CPU as `CPU Usage`,MEM as `Memory Usage` FROM H_ComputerStatsYearly WHERE ComputerID=" & SqlNum(mObjectID) & " ORDER BY YEAR DESC"
                                    mAxisUnit = DateTimeMeasurementUnit.Year
                                Case Else
                                    sql = "SELECT EventDate,CPU as `CPU Usage`,MEM as `Memory Usage` FROM H_ComputerStatsDaily WHERE ComputerID=" & SqlNum(mObjectID) & " ORDER BY EventDate DESC"
                                    mAxisUnit = DateTimeMeasurementUnit.Day
                            End Select
                        Case "3" ' Drive Frag
                            mMaxYValue = 100
                            ' The history rows are per drive, so the computer's drives are read.
                            Select Case mUnit
                                Case DateTimeMeasurementUnit.Week
                                    ' Rows of every drive of the computer go into the same two
                                    ' series, ordered only by time.
                                    sql = "SELECT MAKEDATE(YEAR,WEEK*7),Free as `Free Space`,Frag as `Fragmentation` FROM H_DriveStatsWeekly WHERE DriveID IN (SELECT DriveID FROM Drives WHERE ComputerID=" & SqlNum(mObjectID) & ") ORDER BY YEAR DESC,WEEK DESC"
                                    mAxisUnit = DateTimeMeasurementUnit.Week
                                Case DateTimeMeasurementUnit.Month
                                    sql = "SELECT STR_TO_DATE(CONCAT('01,',MONTH,',',YEAR),'%d,%m,%Y'),Free as `Free Space`,Frag as `Fragmentation` FROM H_DriveStatsMonthly WHERE DriveID IN (SELECT DriveID FROM Drives WHERE ComputerID=" & SqlNum(mObjectID) & ") ORDER BY YEAR DESC,MONTH DESC"
                                    mAxisUnit = DateTimeMeasurementUnit.Month
                                Case DateTimeMeasurementUnit.Year
                                    sql = "SELECT STR_TO_DATE(CONCAT('01,12,',YEAR),'%d,%m,%Y'),Free as `Free Space`,Frag as `Fragmentation` FROM H_DriveStatsYearly WHERE DriveID IN (SELECT DriveID FROM Drives WHERE ComputerID=" & SqlNum(mObjectID) & ") ORDER BY YEAR DESC"
                                    mAxisUnit = DateTimeMeasurementUnit.Year
                                Case Else
                                    sql = "SELECT EventDate,Free as `Free Space`,Frag as `Fragmentation` FROM H_DriveStatsDaily WHERE DriveID IN (SELECT DriveID FROM Drives WHERE ComputerID=" & SqlNum(mObjectID) & ") ORDER BY EventDate DESC"
                                    mAxisUnit = DateTimeMeasurementUnit.Day
                            End Select
                    End Select
                    mSQL = sql
                Case 3 ' Network Devices
                    ColorCount = 2
                    mMaxYValue = 0
                    ' Interface samples come from a single table, so the unit changes only the
                    ' axis labels and never the query.
                    mAxisUnit = mUnit
                    mSQL = "SELECT LastUpdate,ifInOctects as `In Bytes`,ifOutOctects as `Out Bytes` FROM H_Probeinternal_sampledinterface WHERE DeviceID=" & SqlNum(mObjectID) & " AND InterfaceIndex=" & SqlNum(mValue) & " ORDER BY LastUpdate DESC "
                Case 4
                    mMaxYValue = 0
                    ColorCount = 1
                    mAxisUnit = mUnit
                    ' A sensor check keeps its own query text, which is plotted as it is, so its
                    ' first column must be a date and its other columns numbers.
                    mSQL = objdbfrm.GetValue("Select `SQL` From SensorChecks Where SensID=" & SqlNum(mObjectID), "-9999")
                    ' If the query names a usersec table and has a WHERE clause, a filter on the
                    ' current user is put straight after " where ". For example "... join usersec
                    ' where a=1" becomes "... where UserSec.UserID=N And a=1". The 7 is the length
                    ' of " where ", and the lower-case search finds any casing but needs a space
                    ' on each side.
                    If mSQL.ToLower.Contains(" usersec ") AndAlso mSQL.ToLower.Contains(" where ") Then
                        mSQL = mSQL.Substring(0, mSQL.ToLower.IndexOf(" where ") + 7) & "UserSec.UserID=" & g_Permissions.User.UserID & " And " & mSQL.Substring(mSQL.ToLower.IndexOf(" where ") + 7)
                    End If
            End Select
            ' Every path through the Select ends here, so a new query is drawn at once.
            RefreshData()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Clears the series first, so an empty or failing query leaves an empty chart instead of old
    ''' data.
    ''' </summary>
    Public Sub RefreshData()
        Try
            Chart.Series.Clear()
            If mSQL = "" Then Exit Sub
            ' " Limit 500" is appended, so mSQL must not end in its own LIMIT; with the descending
            ' orders built above this keeps the 500 newest rows.
            Using data = objdbfrm.ExecuteDataTable(mSQL & " Limit 500")
                If Not data Is Nothing Then
                    ' Column 0 is the date used as the X argument, and each later column becomes
                    ' one area series.
                    For i As Integer = 1 To data.Tables(0).Columns.Count - 1
                        Dim s As New Series(data.Tables(0).Columns(i).ColumnName, ViewType.Area)
                        Chart.Series.Add(s)
                        s.DataSource = data.Tables(0)
                        s.ArgumentScaleType = ScaleType.DateTime
                        s.ArgumentDataMember = data.Tables(0).Columns(0).ColumnName
                        s.ValueScaleType = ScaleType.Numerical
                        s.ValueDataMembers.AddRange(New String() {data.Tables(0).Columns(i).ColumnName})
                        s.Label.ResolveOverlappingMode = ResolveOverlappingMode.HideOverlapped
                        ' New series take the marker setting from the menu check, so a refresh
                        ' keeps what the user chose.
                        s.Label.Visible = ShowMarkersToolStripMenuItem.Checked
                        CType(s.View, AreaSeriesView).AxisX.DateTimeMeasureUnit = mAxisUnit
                        CType(s.View, AreaSeriesView).AxisX.Label.ResolveOverlappingMode = AxisLabelResolveOverlappingMode.HideOverlapped
                        CType(s.View, AreaSeriesView).AxisY.Label.ResolveOverlappingMode = AxisLabelResolveOverlappingMode.HideOverlapped
                        ' Series i takes mColors(i - 1), so the query may return no more value
                        ' columns than mColors has entries.
                        CType(s.View, AreaSeriesView).Color = Color.FromArgb(mColors(i - 1))
                        ' Transparency runs from 0 to 255, so 135 lets overlapping areas show
                        ' through one another.
                        CType(s.View, AreaSeriesView).Transparency = 135
                        CType(s.View, AreaSeriesView).MarkerOptions.Visible = False
                        s = Nothing
                    Next
                    ' The diagram is read after the series are added because the chart creates its
                    ' XY diagram from them.
                    Dim d As XYDiagram = CType(Chart.Diagram, XYDiagram)
                    ' Types 2 (network bytes), 3 and 4 set 0 and scale to the data; the other
                    ' cases fix the top at mMaxYValue.
                    If mMaxYValue = 0 Then
                        d.AxisY.Range.Auto = True
                    Else
                        d.AxisY.Range.Auto = False
                        d.AxisY.Range.MaxValue = mMaxYValue
                    End If
                    d.AxisY.Visible = True
                    d.AxisY.Label.ResolveOverlappingMode = AxisLabelResolveOverlappingMode.HideOverlapped
                    d.AxisY.Label.Staggered = True
                    d.AxisX.Visible = True
                    d.AxisX.Label.ResolveOverlappingMode = AxisLabelResolveOverlappingMode.HideOverlapped
                    d.AxisX.Label.Staggered = True
                    ' Zoom is off and scrolling is on, so the user can pan through the 500 rows
                    ' without rescaling the axes.
                    CType(d, XYDiagram2D).EnableAxisXZooming = False
                    CType(d, XYDiagram2D).EnableAxisYZooming = False
                    CType(d, XYDiagram2D).EnableAxisXScrolling = True
                    CType(d, XYDiagram2D).EnableAxisYScrolling = True
                    d = Nothing
                    Chart.Legend.Visible = True

                End If
            End Using
        Catch ex As Exception
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Id indexes both mColors and Chart.Series. If there is no series with that index, Item throws
    ''' after the colour is stored, and the new colour then shows at the next RefreshData.
    ''' </summary>
    Public Sub EditColor(ByVal Id As Integer)
        Try
            Using cd As New ColorDialog()
                cd.FullOpen = True
                cd.Color = Color.FromArgb(mColors(Id))
                cd.AllowFullOpen = True
                If cd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    mColors(Id) = cd.Color.ToArgb
                    Dim s As Series = Chart.Series.Item(Id)
                    CType(s.View, AreaSeriesView).Color = Color.FromArgb(mColors(Id))
                    CType(s.View, AreaSeriesView).Transparency = 135
                End If
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs the stored query again without rebuilding it, so new rows appear while the type, unit
    ''' and axis stay as they are.
    ''' </summary>
    Private Sub RefreshToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshToolStripMenuItem.Click
        RefreshData()
    End Sub

    Private Sub EditColorsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditColorsToolStripMenuItem.Click
        Try
            ' Colour 0 belongs to the first value column, such as In Bytes or CPU Usage.
            EditColor(0)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub EditSecondaryColorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditSecondaryColorToolStripMenuItem.Click
        Try
            ' Colour 1 belongs to the second value column, which only types 2 and 3 produce.
            EditColor(1)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub EditGraphToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditGraphToolStripMenuItem.Click
        Try
            ' The same dialog is used for first setup and for later edits, and it prefills from
            ' the current state.
            DoGraphSetup()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ShowMarkersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowMarkersToolStripMenuItem.Click
        Try
            ' The check is toggled by hand and then pushed to the existing series; RefreshData
            ' reads the same check for new ones.
            ShowMarkersToolStripMenuItem.Checked = Not ShowMarkersToolStripMenuItem.Checked
            For Each S As Series In Chart.Series
                S.Label.Visible = ShowMarkersToolStripMenuItem.Checked
            Next
        Catch ex As Exception
        End Try
    End Sub

End Class
