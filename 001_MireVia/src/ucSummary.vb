''' <summary>
''' Fills a summary control with either ticket statistics or time-slip statistics, and RefreshData
''' picks which one from ItemType and switches to the matching tab. ItemMode sets the date range for
''' the time view only. The db object in m_objDB must be assigned before RefreshData, because both
''' summary routines run all their queries through it. The menu handlers change the mode or ask for
''' a refresh, and both routines then rebuild their text boxes and chart from scratch. Each routine
''' wraps its queries in a Try that swallows errors, so a failed query leaves later fields holding
''' their earlier values.
''' </summary>
Public Class ucSummary
    ''' <summary>
    ''' A value of 1 selects the ticket summary, and any other value selects the time summary.
    ''' </summary>
    Private m_ItemType As Integer
    ''' <summary>
    ''' 0 is daily, 1 is weekly and 2 is monthly, and any other value falls back to daily; the menu
    ''' handler sets it from a menu item's Tag.
    ''' </summary>
    Private m_ItemMode As Integer
    Private m_ItemModeData As String
    Public Property ItemMode() As Integer
        Get
            Return m_ItemMode
        End Get
        Set(value As Integer)
            m_ItemMode = value
        End Set
    End Property
    Public Property ModeData() As String
        Get
            Return m_ItemModeData
        End Get
        Set(value As String)
            m_ItemModeData = value
        End Set
    End Property
    Public Property ItemType As Integer
        Get
            Return m_ItemType
        End Get
        Set(value As Integer)
            m_ItemType = value
        End Set
    End Property
    ''' <summary>
    ''' Backing field for m_objDB, with no null check; GetTimeSummary and GetTIKSummary run every
    ''' query through it.
    ''' </summary>
    Dim objDB As db
    Public Property m_objDB() As db
        Get
            Return objDB
        End Get
        Set(value As db)
            objDB = value
        End Set
    End Property
    Public Sub RefreshData()
        ' The tab is switched before the data is loaded, so the visible tab is the one being
        ' refreshed.
        If m_ItemType = 1 Then
            Me.TabControl1.SelectedTab = TicketTab
            GetTIKSummary()
        Else
            Me.TabControl1.SelectedTab = TimeTab
            GetTimeSummary()
        End If

    End Sub
    ''' <summary>
    ''' Builds one date filter from ItemMode and then uses it three times: for per-user totals, for
    ''' the client count, and for the category chart.
    ''' </summary>
    Private Sub GetTimeSummary(Optional sender As System.Object = Nothing, Optional e As System.EventArgs = Nothing)
        Dim iTick As Integer
        Dim oData As DataSet
        Dim DR As DataRow
        Dim sName As String = ""
        Dim n As Integer
        Dim cColor As Color
        Dim sSQL As String = ""

        Dim dStartDate As DateTime
        Dim dEndDate As DateTime
        Dim iTime As Integer
        Dim sTime As String
        Dim sValue As String
        Dim sHoursTime As Integer = 0
        Dim sMinsTime As Integer = 0
        Dim sHours1 As Integer = 0
        Dim sMins1 As Integer = 0

        Dim dNow As DateTime = Now()

        Select Case m_ItemMode
            Case 0
                dStartDate = dNow
                dEndDate = dNow
                lblTime.Text = "Daily Time Summary"
            Case 1
                dStartDate = dNow.AddDays(0 - dNow.DayOfWeek)
                dEndDate = dNow.AddDays(6 - dNow.DayOfWeek)
                lblTime.Text = "Weekly Time Summary"
            Case 2
                dStartDate = New DateTime(dNow.Year, dNow.Month, 1)
                ' Monthly covers the 1st through the last day; for a 30-day month, AddMonths(1)
                ' lands on the next month's 1st and AddDays(-1) backs up to the 30th.
                dEndDate = dStartDate.AddMonths(1).AddDays(-1)
                lblTime.Text = "Monthly Time Summary"
            Case Else
                dStartDate = dNow
                dEndDate = dNow
                lblTime.Text = "Daily Time Summary"
        End Select
        ' Each bound is padded to a full day. Weekly mode starts on Sunday because DayOfWeek
        ' counts from Sunday as 0; on a Wednesday (3) the range runs from the previous Sunday to
        ' the next Saturday.
        sSQL = " timeslips.Date >= '" & dStartDate.ToString("yyyy-MM-dd 00:00:00") & "' and timeslips.Date <= '" & dEndDate.ToString("yyyy-MM-dd 23:59:59") & "'"

        Try
            ' Rows are grouped by category and user and ordered by user name, so each user's rows
            ' sit next to each other, which the tech counting below relies on.
            objDB.SQLString = "select sum(hours),sum(mins),TimeCategory.Name as TimeCategory,Users.Name as Usersname,users.userid from (timeslips left join timecategory on timecategory.id=timeslips.category) left join users on users.userid=timeslips.userid  where " + sSQL + modDBaseHelper.ClientWhere("AND", False, "timeslips", False, Nothing) + " group by category,timeslips.userid order by users.name,timecategory.name"
            oData = objDB.ExecuteDataTable(objDB.SQLString)
            cColor = Color.WhiteSmoke
            Dim sNM As String = ""
            Dim lTechs As Integer = 0
            If Not oData Is Nothing AndAlso oData.Tables(0).Rows.Count > 0 Then
                For Each DR In oData.Tables(0).Rows
                    'Change color to make it easy to see
                    cColor = swapColor(cColor)
                    Try
                        'Total Up the Time For Everyone in the specifict area
                        sName = ""
                        ' Techs are counted by changes of name; for names A, A, B the loop adds 1
                        ' at B and the line after the loop adds 1 more, giving 2.
                        If sNM <> DR(3).ToString() Then
                            If sNM <> "" Then
                                lTechs += 1
                            End If
                            sName = DR(3).ToString()
                            sNM = sName
                        End If
                        ' Whole hours are carried out of the minutes; sums of 2 hours and 135
                        ' minutes become iTime 4 and iTick 15.
                        If Not DR.IsNull(0) And Not DR.IsNull(1) Then
                            iTime = CInt(DR(0))
                            iTime += (CInt(DR(1)) \ 60)
                            iTick = CInt(DR(1)) Mod 60
                            sHoursTime += iTime
                            sMinsTime += iTick
                            sHours1 += iTime
                            sMins1 += iTick
                        End If
                    Catch : End Try
                    n = n + 1
                Next
                ' The final user is counted here, since the loop only counts a user when the next
                ' name differs.
                lTechs += 1
                ' Leftover minutes are folded into hours and then divided with integer division; 7
                ' hours plus 90 minutes gives 8, and with 3 techs the average is 2. lTechs is at
                ' least 1 on this path.
                txtAvgHours.Text = ((sHours1 + (sMins1 \ 60)) \ lTechs).ToString
                txtHours.Text = (sHours1 + (sMins1 \ 60)).ToString
                txtTotalTechs.Text = lTechs.ToString
            Else
                txtHours.Text = "0"
                txtAvgHours.Text = "0"
                txtTotalTechs.Text = "0"
            End If
            Try : oData.Dispose() : Catch : End Try
            oData = Nothing
            sTime = txtTotalTechs.Text
            ' Counts every timers row regardless of the date range; the joins are all LEFT joins,
            ' so they do not drop rows.
            sValue = objDB.GetValue("Select count(*) From ((timers LEFT JOIN Tickets ON Tickets.TicketID=timers.TicketID) LEFT JOIN clients ON Clients.ClientID=tickets.clientid) Left Join Users on USers.Userid=Tickets.UserID", "0")
            txttimers.Text = sValue
            ' Counts the distinct clients that have at least one time slip inside the same date
            ' range and client filter.
            sValue = objDB.GetValue("Select count(*) From Clients where ClientID in (Select distinct ClientID From TimeSlips Where " + sSQL + modDBaseHelper.ClientWhere("AND", False, "timeslips", False, Nothing) + ")", "0")
            txtClients.Text = sValue
            ' Whole hours per client, rounded to two places; for example, 8 hours and 3 clients
            ' give 2.67.
            If IsNumeric(sValue) AndAlso IsNumeric(txtHours.Text) AndAlso CInt(sValue) > 0 Then
                txtAvgClients.Text = CStr(Math.Round(CInt(txtHours.Text) / CInt(sValue), 2))
            Else
                txtAvgClients.Text = "0"
            End If

            'Get Categories
            objDB.SQLString = "select sum(hours),sum(mins),timecategory.name from timeslips left join timecategory on timecategory.id=timeslips.category where " + sSQL + modDBaseHelper.ClientWhere("AND", False, "timeslips", False, Nothing) + " group by category order by timecategory.Name"
            oData = objDB.ExecuteDataTable(objDB.SQLString)
            cColor = Color.WhiteSmoke
            TimeChart.Clear()
            If Not oData Is Nothing AndAlso oData.Tables(0).Rows.Count > 0 Then
                For Each DR In oData.Tables(0).Rows
                    'Change color to make it easy to see
                    cColor = swapColor(cColor)
                    Try
                        If Not DR.IsNull(0) And Not DR.IsNull(1) Then
                            iTime = CInt(DR(0))
                            iTime += (CInt(DR(1)) \ 60)
                            iTick = CInt(DR(1)) Mod 60
                            ' The chart value is in minutes; 4 hours and 15 minutes become 255.
                            iTick = iTick + (iTime * 60)

                            'Draw the Graph
                            TimeChart.HeaderVisible = False
                            ' n is not reset after the first loop, so it carries on from the count
                            ' reached there.
                            TimeChart.AddValue(iTick, C(n), DR(2).ToString)
                        End If
                    Catch : End Try
                    n = n + 1
                Next
                TimeChart.Visible = True
                TimeChart.Update()
            Else
                ' With no rows the chart is hidden instead of being drawn empty.
                TimeChart.Visible = False
            End If
            Try : oData.Dispose() : Catch : End Try
            oData = Nothing
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Every query here builds its date bounds from Now as text, and none of them reads ItemMode,
    ''' so the daily, weekly and monthly choice has no effect on this view.
    ''' </summary>
    Private Sub GetTIKSummary(Optional sender As System.Object = Nothing, Optional e As System.EventArgs = Nothing)

        Try
            TicketChart.Clear()
            'Calculate the hours/perc
            Dim sAvg As String = objDB.GetValue("Select Sum((Hours*60)+Mins) From TimeSlips Where `Date`>'" + Now.ToString("yyyy-MM-dd") + "'", "0")
            Dim iPerc As Integer = 0
            If IsNumeric(sAvg) AndAlso CInt(sAvg) > 0 Then
                iPerc = CInt(CInt(sAvg) / 480 * 100)
                sAvg = Math.Round(CInt(sAvg) / 60, 2)
            Else
                iPerc = 0
                sAvg = "0"
            End If
            txtSumHours.Text = sAvg & "/" & iPerc & "%"
            sAvg = objDB.GetValue("Select Sum((Hours*60)+Mins) From TimeSlips Where `Date`>'" + Now.ToString("yyyy-MM-01") + "'", "0")
            If IsNumeric(sAvg) AndAlso CInt(sAvg) > 0 Then
                'Show the chart
                TicketChart.AddValue(CInt(sAvg), Color.RoyalBlue, "Recorded Time")
                ' The baseline is ((Now.Day \ 7) + 1) * 2400, so on day 10 it is 4800; 1200
                ' recorded minutes leave 3600 unrecorded and give 25%. Math.Max stops the slice
                ' from going negative when the recorded minutes exceed the baseline.
                TicketChart.AddValue(Math.Max(0, ((((Now.Day \ 7) + 1) * 2400) - CInt(sAvg))), Color.Yellow, "Unrecorded Time")
                iPerc = CInt(Math.Round((CInt(sAvg) / ((((Now.Day \ 7) + 1) * 2400)) * 100), 0))
                sAvg = Math.Round(CInt(sAvg) / 60, 2)
            Else
                TicketChart.AddValue(0, Color.RoyalBlue, "Recorded Time")
                TicketChart.AddValue((((Now.Day \ 7) + 1) * 2400), Color.Yellow, "Unrecorded Time")
            End If
            txtSumMHours.Text = sAvg & "/" & iPerc & "%"
            TicketChart.Update()

            'Calculate Tickets Open
            sAvg = objDB.GetValue("Select Count(*) From Tickets Where Status=2 " & modDBaseHelper.ClientWhere("AND", False, "tickets", False, Nothing), "0")
            If IsNumeric(sAvg) AndAlso CInt(sAvg) > 0 Then
                iPerc = CInt(sAvg)
                sAvg = objDB.GetValue("Select Count(*) From Tickets Where Status=2 and StartedDate<'" + Now.ToString("yyyy-MM-dd") + "'" & modDBaseHelper.ClientWhere("AND", False, "tickets", False, Nothing), "0")
                If Not IsNumeric(sAvg) OrElse CInt(sAvg) <= 0 Then
                    sAvg = "0"
                End If
            Else
                iPerc = 0 : sAvg = "0"
            End If
            txtSumTikOpen.Text = iPerc & "/" & sAvg

            'Calculate Avg ticket resolution time daily
            sAvg = objDB.GetValue("select AVG(timestampdiff(MINUTE,(select ticketdatadate from TicketData Where DataType=1 and ticketdata.ticketid=tickets.ticketid order by ticketdatadate limit 1),(select ticketdatadate from TicketData Where DataType=5 and ticketdata.ticketid=tickets.ticketid order by ticketdatadate limit 1))) from tickets Where Tickets.Status>1 and Tickets.UpdateDate>'" + Now.ToString("yyyy-MM-dd") + "'" & modDBaseHelper.ClientWhere("AND", False, "tickets", False, Nothing), "0")
            If IsNumeric(sAvg) AndAlso CInt(sAvg) > 0 Then
                txtSumAvg.Text = CInt(sAvg) & " Mins"
            Else
                txtSumAvg.Text = "0 Mins"
            End If
            'Calculate Avg Ticket resolution Time monthly
            sAvg = objDB.GetValue("select AVG(timestampdiff(MINUTE,(select ticketdatadate from TicketData Where DataType=1 and ticketdata.ticketid=tickets.ticketid order by ticketdatadate limit 1),(select ticketdatadate from TicketData Where DataType=5 and ticketdata.ticketid=tickets.ticketid order by ticketdatadate limit 1))) from tickets Where Tickets.Status>1 and Tickets.UpdateDate>'" + Now.ToString("yyyy-MM-01") + "'" & modDBaseHelper.ClientWhere("AND", False, "tickets", False, Nothing), "0")
            If IsNumeric(sAvg) AndAlso CInt(sAvg) > 0 Then
                txtSumMAvg.Text = CInt(sAvg) & " Mins"
            Else
                txtSumMAvg.Text = "0 Mins"
            End If

            'Calculate AVG RESOLUTION Time
            sAvg = objDB.GetValue("select AVG(timestampdiff(MINUTE,(select ticketdatadate from TicketData Where DataType=5 and ticketdata.ticketid=tickets.ticketid order by ticketdatadate limit 1),(select ticketdatadate from TicketData Where DataType=6 and ticketdata.ticketid=tickets.ticketid order by ticketdatadate DESC limit 1))) from tickets Where Tickets.Status>3 and Tickets.UpdateDate>'" + Now.ToString("yyyy-MM-01") + "'" & modDBaseHelper.ClientWhere("AND", False, "tickets", False, Nothing), "0")
            If IsNumeric(sAvg) AndAlso CInt(sAvg) > 0 Then
                txtSumMTik.Text = CInt(sAvg) & " Mins"
            Else
                txtSumMTik.Text = "0 Mins"
            End If

            'Calculate Tickets Closed This Month
            sAvg = objDB.GetValue("Select Count(*) From Tickets Where `UpdateDate`>'" + Now.ToString("yyyy-MM-01") + "' and status>3" & modDBaseHelper.ClientWhere("AND", False, "tickets", False, Nothing), "0")
            If IsNumeric(sAvg) AndAlso CInt(sAvg) > 0 Then
                txtSumMClosed.Text = sAvg
            Else
                txtSumMClosed.Text = "0"
            End If

        Catch : End Try
    End Sub

    ''' <summary>
    ''' Both refresh menu items share this handler, and it reloads whichever view ItemType selects.
    ''' </summary>
    Private Sub RefreshToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshToolStripMenuItem1.Click, RefreshToolStripMenuItem.Click
        'Refresh the screen 
        RefreshData()
    End Sub

    ''' <summary>
    ''' Shared by the daily, weekly and monthly items, which act as a radio group. Clicking the item
    ''' that is already checked does nothing. Otherwise all three are unchecked, the clicked one is
    ''' checked, and its Tag becomes the mode, so a Tag of "2" means monthly.
    ''' </summary>
    Private Sub DailyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DailyToolStripMenuItem.Click, WeeklyToolStripMenuItem.Click, MonthlyToolStripMenuItem.Click
        'Change the view to daily
        If Not CType(sender, ToolStripMenuItem).Checked Then
            DailyToolStripMenuItem.Checked = False : WeeklyToolStripMenuItem.Checked = False : MonthlyToolStripMenuItem.Checked = False
            CType(sender, ToolStripMenuItem).Checked = True
            m_ItemMode = CInt(CType(sender, ToolStripMenuItem).Tag)
            RefreshData()
        End If
    End Sub
End Class
