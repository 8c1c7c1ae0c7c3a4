Imports System
Imports System.ComponentModel

Public Class frmServerStatus
    ''' <summary>
    ''' Connection owned by this form and closed in the Closing handler; agent commands go through
    ''' objdbCMD instead.
    ''' </summary>
    Private objdb As New db
    ''' <summary>
    ''' Latest global status values by slot: 0 uptime seconds, 1 running threads, 2 max used
    ''' connections, 3 total connections, 4 bytes sent, 5 bytes received, 6 cached threads, 7 full
    ''' joins, 8 key reads, 9 key read requests, 10 connected threads. Only slots 0 to 10 are
    ''' written.
    ''' </summary>
    Private Counters(30) As Long
    Private objfrmStatus As frmServerStatus
    ''' <summary>
    ''' Set while UpdateData runs, so an overlapping refresh returns at once instead of filling the
    ''' lists a second time.
    ''' </summary>
    Private Processing As Boolean

    Public Sub New()
        InitializeComponent()
        AddHandler Me.KeyUp, AddressOf frmServerStatus_KeyUp
        AddHandler tbSpeed.ValueChanged, AddressOf tbSpeed_ValueChanged
        AddHandler tmRefresh.Elapsed, AddressOf tmRefresh_Elapsed
    End Sub

    Private Sub frmServerStatus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objfrmStatus = Me
        ' Polls every 25 seconds until the fast-poll box or UpdateTimer sets an interval from
        ' tbSpeed.Value.
        tmRefresh.Interval = 25000
        ' tmRefresh has Elapsed and SynchronizingObject, as System.Timers.Timer does; pointing it
        ' at the form raises Elapsed on the UI thread, so handlers can touch controls directly.
        tmRefresh.SynchronizingObject = Me
        tmRefresh.Enabled = True
        ' The LIKE pattern has no wildcards, so it matches the variable named version only; column
        ' 1 is its value, and extra rows would leave the last one in the label.
        Dim ds As DataSet = objdb.ExecuteDataTable("show global VARIABLES like 'version'")
        If Not ds Is Nothing Then
            If ds.Tables(0).Rows.Count > 0 Then
                For Each row As DataRow In ds.Tables(0).Rows
                    lblVersion.Text = "Version: " & row(1).ToString()
                Next
            End If
        End If
        Try
            ds.Dispose()
        Catch : End Try
        ds = Nothing
        ' Fills labels and lists once now rather than waiting for the first timer tick.
        UpdateData()
        ' The slider floor depends on how the client connects: 1 when objConfig.Server is set, 30
        ' for a server name starting with http, 15 otherwise. With fast poll off each step is 500
        ' ms, so these floors are 0.5 s, 15 s and 7.5 s.
        If objConfig.Server Then
            tbSpeed.Minimum = 1
        ElseIf objConfig.ServerName.ToLower.StartsWith("http") Then
            tbSpeed.Minimum = 30
        Else
            tbSpeed.Minimum = 15
        End If
        If objConfig.Branding.ContainsKey(Branding.CompanyIcon) Then
            Me.Icon = objConfig.Branding(Branding.CompanyIcon)
        Else
            Me.ShowIcon = False
        End If
    End Sub
    ''' <summary>
    ''' Refreshes the status labels, the process list and the agent statistics list. In fast-poll
    ''' mode only the process list is reloaded, while the labels and stats list keep what they last
    ''' showed. Exceptions are swallowed, so a failing step still reaches the reset of Processing at
    ''' the end.
    ''' </summary>
    Public Sub UpdateData()
        Try
            If Processing Then Exit Sub
            Processing = True
            ' SHOW GLOBAL STATUS returns name and value pairs; the Select Case maps each name to a
            ' Counters slot, so adding a name here also needs a case and a label.
            objdb.SQLString = "SHOW GLOBAL STATUS WHERE Variable_name IN ('Uptime','Threads_running','Key_reads','Key_read_requests','Select_full_join','Threads_cached','Bytes_received','Bytes_sent','Connections','Max_used_connections','Threads_connected' );"
            Dim ds As DataSet
            If Not chkFastPoll.Checked Then
                ds = objdb.ExecuteDataTable(objdb.SQLString)
                If Not ds Is Nothing Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        For Each row As DataRow In ds.Tables(0).Rows
                            Select Case row(0).ToString
                                Case "Uptime"
                                    Counters(0) = CLng(row(1))
                                Case "Threads_running"
                                    Counters(1) = CLng(row(1))
                                Case "Connections"
                                    Counters(3) = CLng(row(1))
                                Case "Max_used_connections"
                                    Counters(2) = CLng(row(1))
                                Case "Bytes_sent"
                                    Counters(4) = row(1)
                                Case "Bytes_received"
                                    Counters(5) = row(1)
                                Case "Threads_cached"
                                    Counters(6) = row(1)
                                Case "Select_full_join"
                                    Counters(7) = row(1)
                                Case "Key_reads"
                                    Counters(8) = row(1)
                                Case "Key_read_requests"
                                    Counters(9) = row(1)
                                Case "Threads_connected"
                                    Counters(10) = row(1)
                                Case Else
                            End Select
                        Next
                    End If
                End If
                Try
                    ds.Dispose()
                Catch : End Try
                ds = Nothing

                With Me
                    .lblQuerys.Text = "Full Joins: " & Counters(7)
                    .lblConnections.Text = "SQL Connections: " & Counters(10) & "/" & Counters(2) & " max/" & Counters(3) & " total"
                    ' Miss rate is key reads from disk over key read requests times 100, e.g. 50
                    ' reads of 10000 requests shows 0.5%.
                    .lblKeyReads.Text = "Key Reads: " & Counters(8) & " miss " & Counters(8) / Counters(9) * 100 & "%"
                    .lblThreads.Text = "Active Queries: " & Counters(1) & "    Cached: " & Counters(6)
                    ' Uptime seconds become days.hours:minutes:seconds, e.g. 90061 shows
                    ' 1.01:01:01.
                    .lbluptime.Text = "Mysql Uptime: " & New TimeSpan(0, 0, Counters(0)).ToString()
                    ' Megabytes are bytes divided by 1024 twice, then rounded. The rate is total
                    ' bytes over uptime, an average per second since server start, e.g. 5242880
                    ' bytes after 3600 s shows 5M and 1,456bps.
                    .lblSent.Text = "SQL Data Sent: " & FormatNumber(System.Math.Round(Counters(4) / 1024 / 1024), 0) & "M  " & FormatNumber(System.Math.Round(Counters(4) / Counters(0), 0), 0) & "bps"
                    .lblReceive.Text = "SQL Data Received: " & FormatNumber(System.Math.Round(Counters(5) / 1024 / 1024), 0) & "M  " & FormatNumber(System.Math.Round(Counters(5) / Counters(0), 0), 0) & "bps"
                End With
            End If

            ' Each list is refilled between PrepareListView and FinishListView, and the state
            ' returned by the first is handed back to the second.
            Dim lvs As ListViewState = PrepareListView(lstUSerConnected)
            Try
                ' SHOW PROCESSLIST columns by position are 1 User, 2 Host, 4 Command, 6 State and
                ' 7 Info, which become the item and its four subitems.
                ds = objdb.ExecuteDataTable("SHOW ProcessList;")
                If Not ds Is Nothing Then
                    If ds.Tables(0).Rows.Count > 0 Then
                        For Each row As DataRow In ds.Tables(0).Rows
                            Dim lvItem As ListViewItem = lstUSerConnected.Items.Add(row(1).ToString)
                            lvItem.SubItems.Add(row(2).ToString)
                            lvItem.SubItems.Add(row(4).ToString)
                            ' Only threads with a non-blank state are written to the status log,
                            ' as user, state and query text.
                            If row.IsNull(6) OrElse row(6).ToString.Trim = "" Then
                                lvItem.SubItems.Add("")
                            Else
                                lvItem.SubItems.Add(row(6).ToString)
                                LogStatus(row(1).ToString & " - " & row(6).ToString & " - " & row(7).ToString)
                            End If
                            If row.IsNull(7) Then
                                lvItem.SubItems.Add("")
                            Else
                                lvItem.SubItems.Add(row(7).ToString)
                            End If
                            lvItem = Nothing
                        Next
                    End If
                End If
                Try
                    ds.Dispose()
                Catch : End Try
                ds = Nothing
            Catch : End Try
            FinishListView(lvs, True)

            lvs = PrepareListView(lstStats)
            Try
                If Not chkFastPoll.Checked Then
                    ' Rows with Source=1 whose name does not begin with 6 or 3, sorted by name;
                    ' columns 1 to 3 fill the item and its two subitems.
                    ds = objdb.ExecuteDataTable("Select * From dbaseagentstats Where Source=1 and name not like '6%' and name not like '3%' order by name")
                    If Not ds Is Nothing Then
                        If ds.Tables(0).Rows.Count > 0 Then
                            For Each row As DataRow In ds.Tables(0).Rows
                                Dim lvItem As ListViewItem = lstStats.Items.Add(row(1).ToString)
                                lvItem.SubItems.Add(row(2).ToString)
                                lvItem.SubItems.Add(row(3).ToString)
                                lvItem = Nothing
                            Next
                        End If
                    End If
                    Try
                        ds.Dispose()
                    Catch : End Try
                    ds = Nothing
                End If
            Catch : End Try
            FinishListView(lvs, True)
        Catch ex As Exception
        End Try
        Processing = False
    End Sub

    Private Sub frmServerStatus_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Hands the close event to the shared open-window tracker before this form's connection is
        ' closed.
        g_OpenWindows.Close(sender, e)
        objdb.Close()
    End Sub

    Private Sub lstUSerConnected_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstUSerConnected.ColumnClick
        ' Column-click sorting is delegated to the shared sorter helper.
        SetListViewSorter(sender, e)
    End Sub
    ''' <summary>
    ''' Uses the same interval rule as the fast-poll handler but also re-enables the timer. Each
    ''' slider step is 100 ms in fast poll and 500 ms otherwise, so a value of 30 gives 3 s or 15 s.
    ''' </summary>
    Public Sub UpdateTimer()
        If chkFastPoll.Checked Then
            tmRefresh.Interval = tbSpeed.Value * 100
        Else
            tmRefresh.Interval = tbSpeed.Value * 500
        End If
        tmRefresh.Enabled = True
    End Sub
    ''' <summary>
    ''' Recomputes the interval only and leaves Enabled as it is.
    ''' </summary>
    Private Sub chkFastPoll_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFastPoll.CheckStateChanged
        If chkFastPoll.Checked Then
            tmRefresh.Interval = tbSpeed.Value * 100
        Else
            tmRefresh.Interval = tbSpeed.Value * 500
        End If
    End Sub
    ''' <summary>
    ''' Queues a numbered command for the database agent by inserting a row into dbaseagentcontrol,
    ''' then tells the user to allow 60 seconds. Only users with the edit-server-status system
    ''' permission get this far; others just see a refusal message.
    ''' </summary>
    Public Sub DoAdminCommand(ByVal command As Integer, Optional ByVal Param As String = "")
        If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.eEditSystemServerStatus) Then
            Me.Cursor = Cursors.WaitCursor
            ' INSERT IGNORE makes MySQL skip a row that clashes with an existing key instead of
            ' raising an error. Param goes through CheckString together with the closing ");".
            objdbCMD.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (" & command & "," & CheckString(Param, ");", True))
            MsgBox("Issued Command to Database Agent, please wait 60 seconds for the command to execute.", MsgBoxStyle.Information)
            Me.Cursor = Cursors.Default
        Else
            MsgBox("Permission Denied, you must be System Admin Access to control the Database Agent.", MsgBoxStyle.Exclamation)
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        DoAdminCommand(1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        DoAdminCommand(2)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        DoAdminCommand(3)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        DoAdminCommand(4)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        DoAdminCommand(6)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Button numbers and command numbers diverge from here: Button5 sends 7, Button7 8,
        ' Button8 9 and Button9 10.
        DoAdminCommand(7)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        DoAdminCommand(8)
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        DoAdminCommand(9)
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        DoAdminCommand(10)
    End Sub

    ''' <summary>
    ''' Double-clicking the label opens the server registration dialog modally, but only when
    ''' objConfig.Server is set. Any error is swallowed.
    ''' </summary>
    Private Sub Label1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.DoubleClick
        Try
            If objConfig.Server Then
                Dim frmT As New frmServerRegConfig
                frmT.ShowDialog(Me)
                frmT.Close()
                frmT.Dispose()
                frmT = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Button11 sends command 19 and Button10 below sends 17.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        DoAdminCommand(19)
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        DoAdminCommand(17)
    End Sub
End Class
