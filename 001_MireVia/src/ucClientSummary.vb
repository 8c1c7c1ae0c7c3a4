' Builds a panel of per-client summary bars from a score query and lets the user drill into each
' client's problem lists. getClientInfo rebuilds the whole panel; it is called on load, on
' Refresh, when the threshold slider moves and after a mode toggle. It wires each bar's events to
' State_Changed, AlertBar_DoubleClick and ClientData_Click. The get* query methods each fill one
' group of a bar's list through DS2LVGroup, and a double-click on a list item opens the matching
' window by the item's group tag. m_SummaryState is shared: new bars start in it, and ExpandAll
' pushes it to every bar.
Partial Class ucClientSummary
    Private m_db As db
    Private m_tTip As New ToolTip
    ''' <summary>
    ''' Expand state applied to every bar: 0 collapsed, 1 expanded. Any other value is treated as
    ''' collapsed by the toggle button.
    ''' </summary>
    Private m_SummaryState As Integer = 0
    ''' <summary>
    ''' Re-entrancy guard for getClientInfo, because the slider and the mode button can both ask for
    ''' a refresh while one is running.
    ''' </summary>
    Private m_isRefreshing As Boolean = False

    Friend Event ProgressChanged(ByVal value As Integer, ByVal maxValue As Integer)
    Friend Event StatusChanged(ByVal status As String)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Resets the state fields and releases the tooltip owned by this control when the control is
    ''' disposed.
    ''' </summary>
    Private Sub ucClientSummary_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        m_SummaryState = 0
        m_isRefreshing = 0

        m_tTip.Dispose()
        m_tTip = Nothing
    End Sub
    ''' <summary>
    ''' m_db must be set before getClientInfo runs, because the refresh queries through it.
    ''' </summary>
    Private Sub ucClientSummary_Load(sender As Object, e As EventArgs) Handles Me.Load
        'Fetch the db
        m_db = objdbfrmauto
        ' Zero delays make the balloon tips show at once on hover.
        With m_tTip
            .AutoPopDelay = 0
            .AutomaticDelay = 0
            .InitialDelay = 0
            .ReshowDelay = 0
            .IsBalloon = True
        End With
        m_tTip.SetToolTip(btnToggleExpand, "Expand All")
        m_tTip.SetToolTip(btnToggleMode, "Change to Critical Mode")
        m_tTip.SetToolTip(btnRefresh, "Refresh")
        m_tTip.SetToolTip(slide_Threshold, "Click to change the Threshold")
        getClientInfo()
    End Sub
    ''' <summary>
    ''' The sender is a bar that was wired up in getClientInfo, so the cast is expected to succeed
    ''' and ClientID identifies the client to open.
    ''' </summary>
    Private Sub AlertBar_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim AlertBar As LT_ClientSummary = CType(sender, LT_ClientSummary)
        objFrmMain.OpenWindow_Clients(sender, e, AlertBar.ClientID)
        AlertBar = Nothing
    End Sub
    ''' <summary>
    ''' Reloads only the group whose header item was clicked. The item's Tag holds the group key
    ''' that DS2LVGroup was given, such as "Alerts" or "AvgFrag".
    ''' </summary>
    Private Sub ClientData_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim ClientData As LT_ClientSummary = CType(sender, LT_ClientSummary)
        If ClientData.ClientData.SelectedItems.Count > 0 Then
            ' Setting the state to 2 marks the bar as showing a single clicked group rather than a
            ' plain expand.
            ClientData.SummaryState = 2
            Select Case ClientData.ClientData.SelectedItems(0).Tag.ToString
                Case "DFails"
                    getDFails(sender, e)
                Case "AgentFails"
                    getAgentFails(sender, e)
                Case "Alerts"
                    getAlerts(sender, e)
                Case "NewTickets"
                    getNewTickets(sender, e)
                Case "OpenTickets"
                    getOpenTickets(sender, e)
                Case "StalledTickets"
                    getStalledTickets(sender, e)
                Case "OfflineServers"
                    getOfflineServers(sender, e)
                Case "OfflineWorkstations"
                    getOfflineWorkstations(sender, e)
                Case "AvgFrag"
                    getAvgFrag(sender, e)
            End Select
        End If
        ClientData = Nothing
    End Sub
    ''' <summary>
    ''' Opens the detail window for the double-clicked row. The row's Tag is column 0 of its query,
    ''' and the group's Tag decides which kind of window opens.
    ''' </summary>
    Private Sub ItemData_DoubleClick(ByVal Sender As Object, ByVal e As System.EventArgs)
        Try
            Dim lv As ListView = CType(Sender, ListView)
            If lv.SelectedItems.Count > 0 Then
                ' Header rows carry Tag "0" (set in DS2LVGroup) and are skipped, and so is the
                ' first item in the list.
                If lv.SelectedItems(0).Index <= 0 OrElse CStr(lv.SelectedItems(0).Tag) = "0" Then Exit Sub
                Select Case CStr(lv.SelectedItems(0).Group.Tag)
                    Case "Agents" 'Going to be AgentHistory
                   'Caption is the Agent Name.  Tag is the agentID.
                        objFrmMain.OpenWindow_AgentHistory(Sender, e, lv.SelectedItems(0).Tag)
                    Case "Alerts"
                        Dim pnmToSend As New EvvaLinCommandArgs
                        ' For alerts, column 0 of the query is alerts.ClientID, so the Tag holds a
                        ' client ID, not an alert ID.
                        pnmToSend.ClientID = lv.SelectedItems(0).Tag
                        objFrmMain.OpenWindow_Alerts(Sender, pnmToSend)
                        pnmToSend = Nothing
                    Case "Tickets"
            'Caption is the Subject.  Tag is the TicketID.
                        objFrmMain.OpenWindow_Ticket(Sender, e, lv.SelectedItems(0).Tag)
                    Case "Computers"
                        objFrmMain.OpenWindow_Computer(Sender, e, lv.SelectedItems(0).Tag)
                    Case ""
                        'Do Nothing, it's an error or a header
                End Select
            End If
            ' Clearing the selection means a second double-click must select a row again. Any
            ' exception while opening a window is swallowed here.
            lv.SelectedItems.Clear()
            lv = Nothing
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Runs when a bar reports a state change. A bar with state 0 or less is collapsed, so it needs
    ''' no data.
    ''' </summary>
    Private Sub State_Changed(ByVal sender As Object)
        If TypeOf sender Is LT_ClientSummary Then
       'Lets make the full data always current
            If (CType(sender, LT_ClientSummary).SummaryState <= 0) Then Return 'if closed, we don't have to update.
            ' The list is cleared first because every DS2LVGroup call only appends rows.
            CType(sender, LT_ClientSummary).lstClientData.Items.Clear()

            Me.Cursor = Cursors.WaitCursor
            ' The nine queries run one after another on the UI thread, which is why the wait
            ' cursor is shown around them.
            getDFails(sender, Nothing)
            getAgentFails(sender, Nothing)
            getAlerts(sender, Nothing)
            getNewTickets(sender, Nothing)
            getOpenTickets(sender, Nothing)
            getStalledTickets(sender, Nothing)
            getOfflineServers(sender, Nothing)
            getOfflineWorkstations(sender, Nothing)
            getAvgFrag(sender, Nothing)
            CType(sender, LT_ClientSummary).pnlClientData.Visible = True
            ' If no query returned rows, the bar falls back to collapsed, since there is nothing
            ' to show.
            If (CType(sender, LT_ClientSummary).lstClientData.Items.Count <= 0) Then CType(sender, LT_ClientSummary).SummaryState = 0
            Me.Cursor = Cursors.Default
        End If
    End Sub
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        getClientInfo()

        ' Focus goes back to the panel so it keeps taking mouse-wheel scrolling after the button
        ' click.
        pnlSummary.Focus()
    End Sub
    Private Sub btnToggleExpand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToggleExpand.Click
        Try
            Dim locButton As Button = CType(sender, Button)
            ' Flips between collapsed (0, image 0) and expanded (1, image 1). Any other value,
            ' such as 2, resets to collapsed. The new state is then pushed to every bar.
            Select Case m_SummaryState
                Case 0 'Currently Collapsed- Setting to Expand
                    m_SummaryState = 1
                    locButton.ImageIndex = 1
                    m_tTip.SetToolTip(locButton, "Collapse All")
                    Exit Select
                Case 1 'Currently expanded
                    m_SummaryState = 0
                    locButton.ImageIndex = 0
                    m_tTip.SetToolTip(locButton, "Expand All")
                    Exit Select

                Case Else
                    m_SummaryState = 0
                    locButton.ImageIndex = 0
                    m_tTip.SetToolTip(locButton, "Expand All")
            End Select
            locButton = Nothing
            ExpandAll()
        Catch
        End Try
    End Sub
    Private Sub btnToggleMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToggleMode.Click
        Try
            ' Switching mode changes the where clause in getClientInfo. PerformClick then
            ' refreshes the panel so the bars match the new mode.
            Select Case slide_Threshold.Mode
                Case LT_Slider.ModeType.Health
                    btnToggleMode.ImageIndex = 4
                    slide_Threshold.Mode = LT_Slider.ModeType.Critical
                    m_tTip.SetToolTip(btnToggleMode, "Change to Health Mode")
                    Exit Select
                Case LT_Slider.ModeType.Critical
                    btnToggleMode.ImageIndex = 3
                    slide_Threshold.Mode = LT_Slider.ModeType.Health
                    m_tTip.SetToolTip(btnToggleMode, "Change to Critical Mode")
                    Exit Select
            End Select
            btnRefresh.PerformClick()
            pnlSummary.Focus()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Moving the slider rebuilds the panel. Calls that arrive during a rebuild are dropped by the
    ''' m_isRefreshing guard.
    ''' </summary>
    Private Sub slide_Threshold_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles slide_Threshold.ValueChanged
        btnRefresh_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Applies the shared expand state to every bar. DoEvents lets each bar repaint before the next
    ''' one is changed.
    ''' </summary>
    Public Sub ExpandAll()
        pnlSummary.SuspendLayout()
        ' The loop variable is typed as LT_ClientSummary, so any other kind of control in the
        ' panel would make the cast throw.
        For Each C As LT_ClientSummary In pnlSummary.Controls
            C.SummaryState = m_SummaryState
            Application.DoEvents()
        Next
        pnlSummary.ResumeLayout()
        pnlSummary.Focus()
    End Sub
    Public Sub CollapseAll()
        pnlSummary.SuspendLayout()
        For Each C As LT_ClientSummary In pnlSummary.Controls
            C.SummaryState = 0
            Application.DoEvents()
        Next
        pnlSummary.ResumeLayout()
        pnlSummary.Focus()
    End Sub
    ''' <summary>
    ''' Rebuilds the panel from scratch: it queries the clients that pass the slider threshold,
    ''' disposes the old bars, creates a bar for each row and reports progress and status through
    ''' events.
    ''' </summary>
    Public Sub getClientInfo()
        ' A call made while a rebuild is running returns at once and is not queued.
        If (m_isRefreshing) Then Exit Sub
        m_isRefreshing = True

        Dim strSQL As String
        Dim where As String = ""
        Select Case slide_Threshold.Mode
            ' The slider value is scaled by 10. For example, value 3 in Critical mode keeps
            ' clients with 100 − Score ≥ 30, which is Score ≤ 70. In Health mode it keeps Score ≤
            ' 30.
            Case LT_Slider.ModeType.Critical 'Clients whose critical value is at or above the threshold are shown
                where = "(100 - clients.Score) >= " & slide_Threshold.Value * 10
            Case Else 'Scores at or below the threshold are shown
                where = "clients.Score <= " & slide_Threshold.Value * 10
        End Select
        ' Sorting by Score ascending, together with BringToFront on each new Top-docked bar,
        ' stacks the bars in query order with the lowest score at the top.
        strSQL = "select Clients.Name,Clients.ClientID,Clients.Score From Clients where " & where & ClientWhere(" AND ", False, "Clients", False, Nothing) & " Order By Score ASC"
        Dim ds As DataSet
        Dim intCount As Integer
        Dim tmpLTAlertBar As LT_ClientSummary
        Dim ldr As DataRow
        Try
            ds = m_db.ExecuteDataTable(strSQL)

            If ds IsNot Nothing Then
                pnlSummary.SuspendLayout()
                pnlSummary.Visible = False
                ' Old bars are disposed in reverse order, so removing them does not shift the
                ' indexes still to be visited.
                For i As Integer = pnlSummary.Controls.Count - 1 To 0 Step -1
                    pnlSummary.Controls(i).Dispose()
                Next
                pnlSummary.Controls.Clear()

                Me.Cursor = Cursors.WaitCursor
                If ds.Tables(0).Rows.Count > 0 Then
                    RaiseEvent ProgressChanged(0, ds.Tables(0).Rows.Count)
                    RaiseEvent StatusChanged("Found " & ds.Tables(0).Rows.Count & " Client(s).")
                    intCount = 0
                    For Each ldr In ds.Tables(0).Rows
                        RaiseEvent ProgressChanged(intCount, ds.Tables(0).Rows.Count)
                        RaiseEvent StatusChanged("Adding the Client : " & ldr("Name").ToString)
                        ' After the clear, a key can only match a bar added earlier in this same
                        ' loop. So a repeated client name reuses that bar, overwrites it with the
                        ' later row's values and does not attach the handlers twice.
                        If pnlSummary.Controls.ContainsKey(ldr("Name").ToString) Then
                            tmpLTAlertBar = CType(pnlSummary.Controls(ldr("Name").ToString), LT_ClientSummary)
                        Else
                            tmpLTAlertBar = New LT_ClientSummary
                            ' Only new bars take the shared expand state. A reused bar keeps the
                            ' state it already has.
                            tmpLTAlertBar.SummaryState = m_SummaryState
                        End If
                        With tmpLTAlertBar
                            .Mode = slide_Threshold.Mode
                            .Name = ldr("Name").ToString
                            .ClientName = ldr("Name").ToString
                            .ClientID = CInt(ldr("ClientID"))
                            ' The bar shows the inverse of the score. For example, Score 85 gives
                            ' an alert value of 15.
                            .ClientAlertValue = CInt(100 - CInt(ldr("Score")))
                            .Dock = DockStyle.Top
                            .BringToFront()
                        End With
                        ' Handlers are attached only when the bar is first added, so each event
                        ' reaches this control once per bar.
                        If (pnlSummary.Controls.ContainsKey(ldr("Name").ToString) = False) Then
                            pnlSummary.Controls.Add(tmpLTAlertBar)
                            AddHandler tmpLTAlertBar.SummaryStateChanged, AddressOf State_Changed
                            AddHandler tmpLTAlertBar.AlertBarDoubleClick, AddressOf AlertBar_DoubleClick
                            AddHandler tmpLTAlertBar.ClientDataDoubleClick, AddressOf ClientData_Click
                            tmpLTAlertBar.BringToFront()
                        End If
                        intCount += 1
                    Next
                    intCount = 0
                End If
                Me.Cursor = Cursors.Default
                pnlSummary.Visible = True
                pnlSummary.ResumeLayout()
            End If
            Try
                ds.Dispose()
            Catch
            End Try
            ds = Nothing
        Catch ex As Exception
            strSQL = Nothing
            Me.Cursor = Cursors.Default
            pnlSummary.Visible = True
            pnlSummary.ResumeLayout()
            m_isRefreshing = False
        Finally
            RaiseEvent ProgressChanged(0, 0)
            RaiseEvent StatusChanged("")
        End Try
        where = Nothing
        strSQL = Nothing
        m_isRefreshing = False
    End Sub
    ''' <summary>
    ''' Scales like the where clause, with 5 more points of margin. For example, slider 3 gives true
    ''' for values of 65 or less.
    ''' </summary>
    Private Function OverThreshold(value As Integer) As Boolean
        Return (value <= 100 - slide_Threshold.Value * 10 - 5)
    End Function
    ''' <summary>
    ''' Every get* query keeps one column layout for DS2LVGroup: column 0 is the ID stored in the
    ''' row Tag, column 1 a literal group word, column 2 is skipped, column 3 is the row's main text
    ''' and later columns become subitems.
    ''' </summary>
    Private Sub getAvgFrag(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tmpLTAlertBar As LT_ClientSummary = CType(sender, LT_ClientSummary)
        Dim ds As DataSet = m_db.ExecuteDataTable("SELECT ComputerID,'Computers', DriveID, computers.Name as 'Computer', letter as 'Drive', FileFrag 'Frag %' From V_Defragmentation join Computers Using (ComputerID) Where Computers.ClientID=" & tmpLTAlertBar.ClientID & " and FileFrag > 0 order by ComputerID")
        DS2LVGroup(ds, tmpLTAlertBar.lstClientData, "AvgFrag")
        tmpLTAlertBar = Nothing
    End Sub
    Private Sub getDFails(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim tmpLTAlertBar As LT_ClientSummary = CType(Sender, LT_ClientSummary)
        ' Agents whose names end in an asterisk are left out of the failure list.
        Dim ds As DataSet = m_db.ExecuteDataTable("Select AgentID, 'Agents', FailCount, agents.Name as 'Agent', computers.Name as 'Computer' From (Databasefails join Computers Using (ComputerID)) join Agents Using (AgentID) Where Computers.ClientID=" & tmpLTAlertBar.ClientID & " and agents.Name not like '%*'")
        DS2LVGroup(ds, tmpLTAlertBar.lstClientData, "DFails")
        tmpLTAlertBar = Nothing
    End Sub
    Private Sub getAgentFails(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim tmpLTAlertBar As LT_ClientSummary = CType(Sender, LT_ClientSummary)
        ' Only agents with a positive CheckAction and at least one failure are listed.
        Dim ds As DataSet = m_db.ExecuteDataTable("Select AgentID, 'Agents', FailCount, agents.Name as 'Agent', computers.Name as 'Computer' From Agents Join Computers using (ComputerID) Where Checkaction>0 and FailCount>0 and Computers.ClientID=" & tmpLTAlertBar.ClientID & " order by computers.Name")
        DS2LVGroup(ds, tmpLTAlertBar.lstClientData, "AgentFails")
        tmpLTAlertBar = Nothing
    End Sub
    Private Sub getAlerts(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim tmpLTAlertBar As LT_ClientSummary = CType(Sender, LT_ClientSummary)
        ' Only alerts with a severity above 3 are shown, newest first.
        Dim ds As DataSet = m_db.ExecuteDataTable("select alerts.ClientID, 'Alerts', Message, Computers.Name as 'Computer', Source, Severity, AlertDate as 'Date' from (alerts Join computers Using (ComputerID)) Where Severity > 3 and alerts.ClientID =" & tmpLTAlertBar.ClientID & " order by alerts.AlertDate desc")
        DS2LVGroup(ds, tmpLTAlertBar.lstClientData, "Alerts")
        tmpLTAlertBar = Nothing
    End Sub
    Private Sub getNewTickets(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim tmpLTAlertBar As LT_ClientSummary = CType(Sender, LT_ClientSummary)
        ' The left join keeps tickets that have no computer. In that case the computer-name
        ' subitem is empty.
        Dim ds As DataSet = m_db.ExecuteDataTable("select TicketID, 'Tickets', Status, Subject, DueDate, computers.Name from tickets left join computers on computers.computerid=tickets.computerid Where tickets.ClientID =" & tmpLTAlertBar.ClientID & " and Status = 1 order by tickets.DueDate desc")
        DS2LVGroup(ds, tmpLTAlertBar.lstClientData, "NewTickets")
        tmpLTAlertBar = Nothing
    End Sub
    Private Sub getOpenTickets(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim tmpLTAlertBar As LT_ClientSummary = CType(Sender, LT_ClientSummary)
        Dim ds As DataSet = m_db.ExecuteDataTable("select TicketID, 'Tickets', Status, Subject, DueDate, computers.Name from tickets left join computers on computers.computerid=tickets.computerid Where tickets.ClientID =" & tmpLTAlertBar.ClientID & " and Status = 2 order by tickets.DueDate desc")
        DS2LVGroup(ds, tmpLTAlertBar.lstClientData, "OpenTickets")
        tmpLTAlertBar = Nothing
    End Sub
    Private Sub getStalledTickets(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim tmpLTAlertBar As LT_ClientSummary = CType(Sender, LT_ClientSummary)
        Dim ds As DataSet = m_db.ExecuteDataTable("select TicketID, 'Tickets', Status, Subject, DueDate, computers.Name from tickets left join computers on computers.computerid=tickets.computerid Where tickets.ClientID =" & tmpLTAlertBar.ClientID & " and Status = 3 order by tickets.DueDate desc")
        DS2LVGroup(ds, tmpLTAlertBar.lstClientData, "StalledTickets")
        tmpLTAlertBar = Nothing
    End Sub
    Private Sub getOfflineServers(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim tmpLTAlertBar As LT_ClientSummary = CType(Sender, LT_ClientSummary)
        ' The offline cutoff comes from configuration in minutes, with a default of 15. For
        ' example, 15 lists servers whose last contact is more than 15 minutes ago. A non-numeric
        ' setting makes CInt throw here.
        Dim ds As DataSet = m_db.ExecuteDataTable("Select ComputerID, 'Computers', ' ', Name, LastContact From Computers Where LastContact< DATE_ADD(NOW(),INTERVAL -" & CInt(objConfig.Prop("ltsum_OfflineServerInterval", "15")) & " minute) and ClientID=" & tmpLTAlertBar.ClientID & " and OS Like '%server%' order by LastContact desc")
        DS2LVGroup(ds, tmpLTAlertBar.lstClientData, "OfflineServers")
        tmpLTAlertBar = Nothing
    End Sub
    Private Sub getOfflineWorkstations(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim tmpLTAlertBar As LT_ClientSummary = CType(Sender, LT_ClientSummary)
        ' Uses the same interval setting as the server check. Here the OS filter is inverted, so
        ' every non-server computer counts as a workstation.
        Dim ds As DataSet = m_db.ExecuteDataTable("Select ComputerID, 'Computers', ' ', Name, LastContact From Computers Where LastContact< DATE_ADD(NOW(),INTERVAL -" & CInt(objConfig.Prop("ltsum_OfflineServerInterval", "15")) & " minute) and ClientID=" & tmpLTAlertBar.ClientID & " and OS NOT Like '%server%' order by LastContact desc")
        DS2LVGroup(ds, tmpLTAlertBar.lstClientData, "OfflineWorkstations")
        tmpLTAlertBar = Nothing
    End Sub
    ''' <summary>
    ''' Fills a plain, ungrouped list using the same column layout. Columns from index 3 on become
    ''' headers, and each row's Tag is its column-0 ID.
    ''' </summary>
    Private Sub DS2LV(ByVal ds As DataSet, ByVal lv As ListView)
        lv.Columns.Clear()
        Dim lvsRestore = PrepareListView(lv)
        Try 'Fill ListView
            If ds IsNot Nothing Then
                For intCol = 3 To ds.Tables(0).Columns.Count - 1
                    lv.Columns.Add(ds.Tables(0).Columns(intCol).ColumnName, 35, HorizontalAlignment.Left)
                Next
                If ds.Tables(0).Rows.Count > 0 Then
                    For Each ldr As DataRow In ds.Tables(0).Rows
                        Dim lvi As ListViewItem = lv.Items.Add(ldr(3).ToString)
                        lvi.Tag = ldr(0).ToString
                        ' Every item's Name is taken from column 1 of the first row, not from the
                        ' item's own row.
                        lvi.Name = ds.Tables(0).Rows(0)(1).ToString
                        For intCol = 4 To ldr.Table.Columns.Count - 1
                            lvi.SubItems.Add(ldr(intCol).ToString)
                        Next
                        lvi = Nothing
                        AddHandler lv.DoubleClick, AddressOf ItemData_DoubleClick
                    Next
                End If
            End If
            Try
                ds.Dispose()
            Catch
            End Try
            ds = Nothing
        Catch
        End Try
        ' FinishListView runs even if filling the list failed, so the state saved by
        ' PrepareListView is always restored.
        FinishListView(lvsRestore, True)
    End Sub
    ''' <summary>
    ''' Appends one group's rows to a bar's list. It adds a shaded header item made from the column
    ''' names, then one item per data row, all placed in the group found under the given key.
    ''' Nothing is added when the query returns no rows.
    ''' </summary>
    Private Sub DS2LVGroup(ByVal ds As DataSet, ByVal lv As ListView, ByVal group As String)
        Try 'Fill ListView
            If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                Dim lvi1 As ListViewItem = lv.Items.Add(ds.Tables(0).Columns(3).ColumnName)
                lvi1.Group = lv.Groups(group)
                ' Tag "0" is how ItemData_DoubleClick recognises this header row and ignores it.
                lvi1.Tag = "0"
                lvi1.BackColor = SystemColors.ControlLight
                For intCol = 4 To ds.Tables(0).Columns.Count - 1
                    lvi1.SubItems.Add(ds.Tables(0).Columns(intCol).ColumnName)
                Next
                lvi1 = Nothing
                For Each ldr As DataRow In ds.Tables(0).Rows
                    Dim lvi As ListViewItem = lv.Items.Add(ldr(3).ToString)
                    lvi.Tag = ldr(0).ToString
                    lvi.Group = lv.Groups(group)
                    For intCol = 4 To ldr.Table.Columns.Count - 1
                        lvi.SubItems.Add(ldr(intCol).ToString)
                    Next
                    lvi = Nothing
                    ' The double-click handler is attached once for each row added, so one
                    ' double-click can run ItemData_DoubleClick several times.
                    AddHandler lv.DoubleClick, AddressOf ItemData_DoubleClick
                Next
            End If
            ' The data set is disposed once its rows have been copied. If it is Nothing, the error
            ' is swallowed and the method just returns.
            Try
                ds.Dispose()
            Catch
            End Try
            ds = Nothing
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Taking focus on scroll lets the panel keep receiving mouse-wheel scrolling after a child
    ''' control had focus.
    ''' </summary>
    Private Sub pnlSummary_Scroll(sender As Object, e As ScrollEventArgs) Handles pnlSummary.Scroll
        If (Not pnlSummary.Focused) Then
            pnlSummary.Focus()
        End If
    End Sub
End Class
