' A narrow window docked to the right edge of a chosen monitor, showing one summary control per
' client and hiding clients that fall on the hidden side of a slider threshold. Load sets
' tooltips, fills the panel with getClientInfo and then builds one button per monitor in
' getScreens; DockMe then places the form on m_Screen. A timer counts through the btnTimer image
' indexes and refreshes on every fourth tick. Double-clicking a row in a client's data list runs a
' detail query that DS2LV loads into that client's item list. Double-clicking an item there opens
' a main-window view chosen by the item's Name.
Imports EvvaLin.Data

Public Class frmClientSummmary
    ''' <summary>
    ''' Set in Load from objDBFrmAuto; every query in the form goes through its ExecuteDataTable, so
    ''' it must be assigned before getClientInfo runs.
    ''' </summary>
    Dim m_db As db
    Dim m_tTip As New ToolTip
    ''' <summary>
    ''' Monitor the form docks to; it starts as the primary screen, is replaced by ChangeScreen and
    ''' is read by DockMe.
    ''' </summary>
    Dim m_Screen As Screen = Screen.PrimaryScreen
    ''' <summary>
    ''' Expand state chosen by btnToggleExpand (0 or 1); new summary controls start with it and
    ''' ExpandAll pushes it to all existing ones.
    ''' </summary>
    Dim m_SummaryState As Integer = 0
    ''' <summary>
    ''' Re-entry guard for getClientInfo: set at its start and cleared at its end, so a call made
    ''' while a refresh is running returns at once.
    ''' </summary>
    Dim m_isRefreshing As Boolean = False

    ''' <summary>
    ''' Resets the shared state and releases the tooltip component that Load configured.
    ''' </summary>
    Private Sub frmClientSummary_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        m_Screen = Nothing
        m_SummaryState = 0
        m_isRefreshing = False
        m_tTip.Dispose()
        m_tTip = Nothing
    End Sub

    Private Sub frmClientSummary_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Must run before getClientInfo below, which queries through m_db.
        m_db = objDBFrmAuto

        ' Zero delays with balloon style make each tooltip appear as soon as the pointer rests on
        ' a control.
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
        m_tTip.SetToolTip(btnTimer, "Disable AutoRefresh")
        m_tTip.SetToolTip(slide_Threshold, "Click to change the Threshold")
        m_tTip.SetToolTip(btnWidth, "Click to Change the Width of the Window.")

        ' The client list is filled before the screen buttons are built; getScreens ends by
        ' docking the form.
        getClientInfo()


        getScreens()
    End Sub
    ''' <summary>
    ''' Builds a right-docked panel in pnlControl holding one 12-pixel button per monitor, numbered
    ''' from 1; each button keeps its Screen in Tag so ChangeScreen can dock to it.
    ''' </summary>
    Private Sub getScreens()

        Dim intCount As Integer = 0
        Dim StaticButton As Button = Nothing
        Dim ScreenPanel As Panel = Nothing


        ScreenPanel = New Panel
        With ScreenPanel
            .Dock = DockStyle.Right
            .Padding = New Padding(2, 0, 2, 0)
        End With

        For Each Screen As Screen In Screen.AllScreens

            intCount += 1

            StaticButton = New Button
            With StaticButton
                ' The Integer count is converted to the button text, so the buttons read 1, 2, 3
                ' in the order Screen.AllScreens returns.
                .Text = intCount
                .Font = New Font("Terminal", 4F, FontStyle.Regular)
                .BackColor = Color.White
                .Margin = New Padding(0)
                .TextAlign = ContentAlignment.MiddleCenter
                .Name = Screen.DeviceName
                .Tag = Screen
                .Dock = DockStyle.Right
                .Width = 12
                .FlatStyle = FlatStyle.Flat
                .FlatAppearance.BorderSize = 0
            End With

            ' Every screen button shares ChangeScreen; the Tag set above tells them apart.
            AddHandler StaticButton.Click, AddressOf ChangeScreen

            ScreenPanel.Controls.Add(StaticButton)
            m_tTip.SetToolTip(StaticButton, "Change to Screen " & intCount)


        Next
        ' Button widths plus the 2+2 padding; with three monitors the panel is 3 * 12 + 4 = 40
        ' pixels wide.
        ScreenPanel.Width = (intCount * StaticButton.Width) + 4
        pnlControl.Controls.Add(ScreenPanel)
        ' Sending these buttons to the back of pnlControl's z-order changes their position in the
        ' docking layout relative to the newly added screen panel.
        btnTimer.SendToBack()
        btnRefresh.SendToBack()
        intCount = Nothing
        StaticButton = Nothing
        ScreenPanel = Nothing

        DockMe(DockStyle.Right)
    End Sub
    ''' <summary>
    ''' Moves the form to the monitor stored in the clicked button's Tag by replacing m_Screen and
    ''' docking again.
    ''' </summary>
    Private Sub ChangeScreen(sender As Object, e As EventArgs)
        Dim btnSender As Button = CType(sender, Button)
        m_Screen = CType(btnSender.Tag, Screen)
        DockMe(DockStyle.Right)
        btnSender = Nothing
    End Sub
    ''' <summary>
    ''' Places the form flush with the right edge of m_Screen's working area at full working-area
    ''' height; e.g. a working area at X 1920 and 1920 wide with a 200-pixel form gives Left = 1920
    ''' + 1920 - 200 = 3640.
    ''' </summary>
    Private Sub DockMe(Style As DockStyle)
        With Me
            .Left = m_Screen.WorkingArea.Location.X + m_Screen.WorkingArea.Width - Me.Width
            .Dock = Style
            ' Top is the absolute value 0, not the working area's Y.
            .Top = 0
            .Height = m_Screen.WorkingArea.Height
        End With

    End Sub

    ''' <summary>
    ''' Handler for every summary control's SummaryStateChanged; the value is ignored and the form
    ''' is re-docked while pnlSummary layout is suspended.
    ''' </summary>
    Private Sub State_Changed(value As Object)
        pnlSummary.SuspendLayout()
        DockMe(DockStyle.Right)
        pnlSummary.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Opens the client window for the ClientID carried by the summary control whose alert bar was
    ''' double-clicked.
    ''' </summary>
    Private Sub AlertBar_DoubleClick(sender As Object, e As EventArgs)
        Dim objSummary As LT_ClientSummary = CType(sender, LT_ClientSummary)
        objFrmMain.OpenWindow_Clients(sender, e, objSummary.ClientID)
        objSummary = Nothing
    End Sub

    ''' <summary>
    ''' Marks the control's SummaryState as 2 and loads its item list with the detail query matching
    ''' the selected row's Tag; the Tag strings are the ones assigned in getClientInfo, and a Tag
    ''' with no case leaves the list untouched.
    ''' </summary>
    Private Sub ClientData_DoubleClick(sender As Object, e As EventArgs)

        Dim objSummary As LT_ClientSummary = CType(sender, LT_ClientSummary)

        If objSummary.ClientData.SelectedItems.Count > 0 Then
            objSummary.SummaryState = 2
            Dim strTag As String = objSummary.ClientData.SelectedItems(0).Tag.ToString
            Select Case strTag
                Case "DFails" : getDFails(sender, e)
                Case "AgentFails" : getAgentFails(sender, e)
                Case "Alerts" : getAlerts(sender, e)
                Case "NewTickets" : getNewTickets(sender, e)
                Case "OpenTickets" : getOpenTickets(sender, e)
                Case "StalledTickets" : getStalledTickets(sender, e)
                Case "OfflineServers" : getOfflineServers(sender, e)
                Case "OfflineWorkstations" : getOfflineWorkstations(sender, e)
                Case "AvgFrag" : getAvgFrag(sender, e)
            End Select
        End If

        objSummary = Nothing

    End Sub
    ''' <summary>
    ''' Dispatches on the item's Name, which DS2LV takes from the query's second column ('Agents',
    ''' 'Alerts', 'Tickets' or 'Computers'), and passes the item's Tag, taken from the first column,
    ''' as the id to open.
    ''' </summary>
    Private Sub ItemData_DoubleClick(ByVal Sender As Object, ByVal e As EventArgs)


        Try

            Dim objMe As ListView = CType(Sender, ListView)
            If objMe.SelectedItems.Count > 0 Then
                Select Case objMe.SelectedItems(0).Name
                    Case "Agents" : objFrmMain.OpenWindow_AgentHistory(Sender, e, objMe.SelectedItems(0).Tag)
                    Case "Alerts"
                        ' For alerts the first column is the client id, so the alerts window is
                        ' opened for the whole client through the command args rather than for a
                        ' single alert.
                        Dim ccaoArgs As New EvvaLinCommandArgs
                        ccaoArgs.ClientID = objMe.SelectedItems(0).Tag
                        objFrmMain.OpenWindow_Alerts(Sender, ccaoArgs)
                        ccaoArgs = Nothing
                    Case "Tickets" : objFrmMain.OpenWindow_Ticket(Sender, e, objMe.SelectedItems(0).Tag)
                    Case "Computers" : objFrmMain.OpenWindow_Computer(Sender, e, objMe.SelectedItems(0).Tag)
                    Case ""
                End Select
            End If
            ' Clearing the selection means the next double-click has to select an item again
            ' before anything opens.
            objMe.SelectedItems.Clear()
            objMe = Nothing


        Catch ert As Exception

        End Try
    End Sub
    ''' <summary>
    ''' btnTimer's ImageIndex doubles as a countdown from 0 to 3: starting at 0, ticks one to three
    ''' step it to 3 and the fourth tick refreshes and resets it to 0. While hidden the form neither
    ''' counts nor refreshes.
    ''' </summary>
    Private Sub tmrRefresh_Tick(sender As Object, e As EventArgs) Handles tmrRefresh.Tick
        If Not Me.Visible Then Return
        If btnTimer.ImageIndex = 3 Then
            ' The timer is stopped while getClientInfo runs and started again afterwards.
            tmrRefresh.Stop()
            btnTimer.ImageIndex = 0
            getClientInfo()
            tmrRefresh.Start()
        Else
            btnTimer.ImageIndex += 1
        End If
    End Sub

    ''' <summary>
    ''' Toggles auto-refresh; the tooltip always names the action the next click will take.
    ''' </summary>
    Private Sub btnTimer_Click(sender As Object, e As EventArgs) Handles btnTimer.Click
        If Not tmrRefresh.Enabled Then
            m_tTip.SetToolTip(btnTimer, "Disable AutoRefresh")
            tmrRefresh.Enabled = True
            tmrRefresh.Start()
        Else
            m_tTip.SetToolTip(btnTimer, "Enable AutoRefresh")
            tmrRefresh.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Manual refresh, also called when the threshold slider changes.
    ''' </summary>
    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        getClientInfo()
        pnlSummary.Focus()
    End Sub

    ''' <summary>
    ''' Keeps btnWidth's image in step with a manual resize: 8 at 400 pixels or more, 7 at 200 or
    ''' less; widths in between leave it unchanged.
    ''' </summary>
    Private Sub frmClientSummmary_ResizeEnd(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ResizeEnd
        If Me.Width >= 400 Then
            btnWidth.ImageIndex = 8
        ElseIf Me.Width <= 200 Then
            btnWidth.ImageIndex = 7
        End If
    End Sub
    ''' <summary>
    ''' Image 7 widens the form to 400 and image 8 narrows it to 200, then the icon flips to show
    ''' the next action; re-docking is needed because DockMe derives Left from Width.
    ''' </summary>
    Private Sub btnWidth_Click(sender As Object, e As EventArgs) Handles btnWidth.Click
        Try
            Select Case CType(sender, Button).ImageIndex
                Case 7
                    Me.Width = 400
                    CType(sender, Button).ImageIndex = 8
                Case 8
                    Me.Width = 200
                    CType(sender, Button).ImageIndex = 7
            End Select

            DockMe(DockStyle.Right)
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' Cycles the shared expand state 0 -&gt; 1 -&gt; 0, resets any other value to 0, updates the
    ''' icon and tooltip to the next action, then applies the state to every control through
    ''' ExpandAll.
    ''' </summary>
    Private Sub btnToggleExpand_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnToggleExpand.Click

        Try
            Dim btnSender As Button = CType(sender, Button)
            Select Case m_SummaryState
                Case 0
                    m_SummaryState = 1
                    btnSender.ImageIndex = 1
                    m_tTip.SetToolTip(btnSender, "Collapse All")
                Case 1
                    m_SummaryState = 0
                    btnSender.ImageIndex = 0
                    m_tTip.SetToolTip(btnSender, "Expand All")
                Case Else
                    m_SummaryState = 0
                    btnSender.ImageIndex = 0
                    m_tTip.SetToolTip(btnSender, "Expand All")
            End Select
            btnSender = Nothing
            ExpandAll()
        Catch

        End Try

    End Sub
    ''' <summary>
    ''' Flips every summary control between the Health and Critical meter styles, then flips the
    ''' slider's mode, button image and tooltip to match. The typed For Each loop casts each child
    ''' of pnlSummary to LT_ClientSummary, and getClientInfo adds only that type.
    ''' </summary>
    Private Sub btnToggleMode_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnToggleMode.Click
        Try

            pnlSummary.SuspendLayout()

            Dim objSummary As LT_ClientSummary
            For Each objSummary In pnlSummary.Controls
                Select Case objSummary.Mode
                    Case LT_StrengthMeter.MeterStyle.Health : objSummary.Mode = LT_StrengthMeter.MeterStyle.Critical
                    Case LT_StrengthMeter.MeterStyle.Critical : objSummary.Mode = LT_StrengthMeter.MeterStyle.Health
                End Select
            Next

            Select Case slide_Threshold.Mode
                Case LT_Slider.ModeType.Health
                    btnToggleMode.ImageIndex = 4
                    slide_Threshold.Mode = LT_Slider.ModeType.Critical
                    m_tTip.SetToolTip(btnToggleMode, "Change to Health Mode")
                Case LT_Slider.ModeType.Critical
                    btnToggleMode.ImageIndex = 3
                    slide_Threshold.Mode = LT_Slider.ModeType.Health
                    m_tTip.SetToolTip(btnToggleMode, "Change to Critical Mode")
            End Select

            pnlSummary.ResumeLayout()
            pnlSummary.Focus()
        Catch

        End Try
    End Sub
    ''' <summary>
    ''' A new threshold value triggers a full refresh, so getClientInfo re-runs OverThreshold and
    ''' removes or re-adds client controls.
    ''' </summary>
    Private Sub slide_Threshold_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles slide_Threshold.ValueChanged
        btnRefresh_Click(sender, e)
    End Sub


    ''' <summary>
    ''' Pushes m_SummaryState to every control; DoEvents lets the UI repaint between controls and
    ''' can also run other queued events in the middle of the loop.
    ''' </summary>
    Public Sub ExpandAll()
        pnlSummary.SuspendLayout()
        Dim objSummary As LT_ClientSummary
        For Each objSummary In pnlSummary.Controls
            objSummary.SummaryState = m_SummaryState
            Application.DoEvents()
        Next
        pnlSummary.ResumeLayout()
        pnlSummary.Focus()
    End Sub
    ''' <summary>
    ''' Forces every control to state 0 without changing m_SummaryState or the expand button's icon.
    ''' </summary>
    Public Sub CollapseAll()
        pnlSummary.SuspendLayout()
        Dim objSummary As LT_ClientSummary
        For Each objSummary In pnlSummary.Controls
            objSummary.SummaryState = 0
            Application.DoEvents()
        Next
        pnlSummary.ResumeLayout()
        pnlSummary.Focus()
    End Sub
    ''' <summary>
    ''' Loads all clients ordered by Score, highest first, and reuses the panel control whose Name
    ''' equals the client name or creates one. Each control's alert value is 100 - Score. Clients
    ''' for which OverThreshold is true are removed and disposed; every other control gets its
    ''' nine-row data list rebuilt.
    ''' </summary>
    Public Sub getClientInfo()
        If m_isRefreshing Then Return
        m_isRefreshing = True

        Dim strSQL As String = "select " &
            "Clients.Name," &
            "Clients.ClientID," &
            "Clients.Score " &
            "From " &
            "Clients " &
            "Order By " &
            "Score DESC"

        Dim ds As DataSet

        Try

            ds = m_db.ExecuteDataTable(strSQL)
            ' A Nothing or empty result leaves the panel as it is.
            If Not ds Is Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then

                Dim objControl As LT_ClientSummary

                pnlSummary.SuspendLayout()
                For Each dr As DataRow In ds.Tables(0).Rows
                    ' Controls are keyed by client name, so two rows with the same name map to one
                    ' control and the later row's values win.
                    If pnlSummary.Controls.ContainsKey(dr.Item("Name").ToString) Then
                        objControl = CType(pnlSummary.Controls(dr.Item("Name").ToString), LT_ClientSummary)
                    Else
                        objControl = New LT_ClientSummary
                        ' Only new controls take the current expand state; reused ones keep
                        ' theirs.
                        objControl.SummaryState = m_SummaryState
                    End If

                    With objControl
                        .Mode = slide_Threshold.Mode
                        .Name = dr.Item("Name").ToString
                        .ClientName = dr.Item("Name").ToString
                        .ClientID = CInt(dr.Item("ClientID"))
                        ' E.g. Score 85 gives an alert value of 15.
                        .ClientAlertValue = 100 - CInt(dr.Item("Score"))
                        .Dock = DockStyle.Top
                    End With

                    ' Removal applies only if the control is already in the panel, but the control
                    ' is disposed in either case.
                    If OverThreshold(objControl.ClientAlertValue) Then
                        If pnlSummary.Controls.ContainsKey(dr.Item("Name").ToString) Then
                            pnlSummary.Controls.Remove(objControl)
                        End If
                        objControl.Dispose()
                    Else
                        ' The rows are rebuilt on every refresh, and their Tags must match the
                        ' cases in ClientData_DoubleClick.
                        objControl.lstClientData.Items.Clear()

                        Dim objText As ListViewItem

                        objText = objControl.lstClientData.Items.Add("Failed Internal Monitors")
                        objText.Tag = "DFails"
                        objText = Nothing

                        objText = objControl.lstClientData.Items.Add("Failed Remote Monitors")
                        objText.Tag = "AgentFails"
                        objText = Nothing

                        objText = objControl.lstClientData.Items.Add("Severe Alerts")
                        objText.Tag = "Alerts"
                        objText = Nothing

                        objText = objControl.lstClientData.Items.Add("New Tickets")
                        objText.Tag = "NewTickets"
                        objText = Nothing


                        objText = objControl.lstClientData.Items.Add("Open Tickets")
                        objText.Tag = "OpenTickets"
                        objText = Nothing

                        objText = objControl.lstClientData.Items.Add("Stalled Tickets")
                        objText.Tag = "StalledTickets"
                        objText = Nothing

                        objText = objControl.lstClientData.Items.Add("Offline Servers")
                        objText.Tag = "OfflineServers"
                        objText = Nothing

                        objText = objControl.lstClientData.Items.Add("Offline Workstations")
                        objText.Tag = "OfflineWorkstations"
                        objText = Nothing

                        objText = objControl.lstClientData.Items.Add("Average File Frag")
                        objText.Tag = "AvgFrag"
                        objText = Nothing

                        ' Handlers are attached only when the control first joins the panel, so
                        ' reused controls never get duplicate subscriptions.
                        If Not pnlSummary.Controls.ContainsKey(dr.Item("Name").ToString) Then
                            AddHandler objControl.SummaryStateChanged, AddressOf State_Changed
                            AddHandler objControl.AlertBarDoubleClick, AddressOf AlertBar_DoubleClick
                            AddHandler objControl.ClientDataDoubleClick, AddressOf ClientData_DoubleClick

                            pnlSummary.Controls.Add(objControl)
                            ' With top docking, bringing each new control to the front places it
                            ' below those already docked, so a freshly filled panel keeps the
                            ' query's descending-score order.
                            objControl.BringToFront()
                        End If
                    End If

                Next
                pnlSummary.ResumeLayout()
            End If
            Try
                ds.Dispose()
            Catch

            End Try
            ds = Nothing

        Catch
            pnlSummary.ResumeLayout()
            strSQL = Nothing
            m_isRefreshing = False
        End Try
        strSQL = Nothing
        m_isRefreshing = False
    End Sub
    ''' <summary>
    ''' True when the value is at or below 100 - slider * 10 - 5. With the slider at 3 the cut is
    ''' 65: an alert value of 65 is removed and 66 is kept, so a higher slider value lowers the cut
    ''' and keeps more clients.
    ''' </summary>
    Private Function OverThreshold(value As Integer) As Boolean

        Return (value <= (100 - (slide_Threshold.Value * 10)) - 5)

    End Function
    ''' <summary>
    ''' The detail queries share one column layout for DS2LV: column 0 is the id stored in Tag,
    ''' column 1 is a literal giving the item's Name, column 2 is not displayed, column 3 is the
    ''' item text and later columns are subitems. Here DriveID sits in the hidden column.
    ''' </summary>
    Private Sub getAvgFrag(sender As Object, e As EventArgs)
        Dim ds As DataSet
        Dim objSummary As LT_ClientSummary = CType(sender, LT_ClientSummary)
        Dim strSQL As String
        strSQL = "SELECT ComputerID,'Computers', DriveID, computers.Name as 'Computer', letter as 'Drive', FileFrag 'Frag %' " & _
                 "From V_Defragmentation join Computers Using (ComputerID) " & _
                 "Where Computers.ClientID=" & objSummary.ClientID & " and FileFrag > 0 " & _
                 "order by ComputerID"
        ds = m_db.ExecuteDataTable(strSQL)
        DS2LV(ds, objSummary.lstItemData)
        objSummary = Nothing
    End Sub
    ''' <summary>
    ''' Lists database failures for the client's computers and excludes agents whose name ends in
    ''' '*'.
    ''' </summary>
    Private Sub getDFails(sender As Object, e As EventArgs)
        Dim ds As DataSet
        Dim objSummary As LT_ClientSummary = CType(sender, LT_ClientSummary)
        Dim strSQL As String
        strSQL = "Select AgentID, 'Agents', FailCount, agents.Name as 'Agent', computers.Name as 'Computer' " & _
                 "From (Databasefails join Computers Using (ComputerID)) join Agents Using (AgentID) " & _
                 "Where Computers.ClientID=" & objSummary.ClientID & " and agents.Name not like '%*'"
        ds = m_db.ExecuteDataTable(strSQL)
        DS2LV(ds, objSummary.lstItemData)
        objSummary = Nothing
    End Sub
    ''' <summary>
    ''' Lists agents with a check action and at least one failure, ordered by computer name.
    ''' </summary>
    Private Sub getAgentFails(sender As Object, e As EventArgs)
        Dim ds As DataSet
        Dim objSummary As LT_ClientSummary = CType(sender, LT_ClientSummary)
        Dim strSQL As String
        strSQL = "Select AgentID, 'Agents', FailCount, agents.Name as 'Agent', computers.Name as 'Computer' " & _
                 "From Agents Join Computers using (ComputerID) " & _
                 "Where Checkaction>0 and FailCount>0 and Computers.ClientID=" & objSummary.ClientID & " order by computers.Name"
        ds = m_db.ExecuteDataTable(strSQL)
        DS2LV(ds, objSummary.lstItemData)
        objSummary = Nothing
    End Sub
    ''' <summary>
    ''' Lists alerts with severity above 3, newest first; column 2 is Message, so with this layout
    ''' the message text is not shown in the list.
    ''' </summary>
    Private Sub getAlerts(sender As Object, e As EventArgs)
        Dim ds As DataSet
        Dim objSummary As LT_ClientSummary = CType(sender, LT_ClientSummary)
        Dim strSQL As String
        strSQL = "select alerts.ClientID, 'Alerts', Message, Computers.Name as 'Computer', Source, Severity, AlertDate as 'Date' " & _
                 "from (alerts Join computers Using (ComputerID)) " & _
                 "Where Severity > 3 and alerts.ClientID =" & objSummary.ClientID & " order by alerts.AlertDate desc"
        ds = m_db.ExecuteDataTable(strSQL)
        DS2LV(ds, objSummary.lstItemData)
        objSummary = Nothing
    End Sub
    ''' <summary>
    ''' The three ticket queries differ only in Status (1 here, 2 for open and 3 for stalled); the
    ''' left join keeps tickets that have no computer, whose Name column is then empty.
    ''' </summary>
    Private Sub getNewTickets(sender As Object, e As EventArgs)
        Dim ds As DataSet
        Dim objSummary As LT_ClientSummary = CType(sender, LT_ClientSummary)
        Dim strSQL As String

        strSQL = "select TicketID, 'Tickets', Status, Subject, DueDate, computers.Name " & _
                 "from tickets left join computers on computers.computerid=tickets.computerid " & _
                 "Where tickets.ClientID =" & objSummary.ClientID & " and Status = 1 " & _
                 "order by tickets.DueDate desc"
        ds = m_db.ExecuteDataTable(strSQL)
        DS2LV(ds, objSummary.lstItemData)
        objSummary = Nothing
    End Sub
    Private Sub getOpenTickets(sender As Object, e As EventArgs)
        Dim ds As DataSet
        Dim objSummary As LT_ClientSummary = CType(sender, LT_ClientSummary)
        Dim strSQL As String
        strSQL = "select TicketID, 'Tickets', Status, Subject, DueDate, computers.Name " & _
                 "from tickets left join computers on computers.computerid=tickets.computerid " & _
                 "Where tickets.ClientID =" & objSummary.ClientID & " and Status = 2 " & _
                 "order by tickets.DueDate desc"
        ds = m_db.ExecuteDataTable(strSQL)
        DS2LV(ds, objSummary.lstItemData)
        objSummary = Nothing
    End Sub
    Private Sub getStalledTickets(sender As Object, e As EventArgs)
        Dim ds As DataSet
        Dim objSummary As LT_ClientSummary = CType(sender, LT_ClientSummary)
        Dim strSQL As String
        strSQL = "select TicketID, 'Tickets', Status, Subject, DueDate, computers.Name " & _
                 "from tickets left join computers on computers.computerid=tickets.computerid " & _
                 "Where tickets.ClientID =" & objSummary.ClientID & " and Status = 3 " & _
                 "order by tickets.DueDate desc"
        ds = m_db.ExecuteDataTable(strSQL)
        DS2LV(ds, objSummary.lstItemData)
        objSummary = Nothing
    End Sub
    ''' <summary>
    ''' A server counts as offline when its LastContact is older than the configured number of
    ''' minutes, read from ltsum_OfflineServerInterval with "15" as the default and converted by
    ''' CInt, and its OS contains "server".
    ''' </summary>
    Private Sub getOfflineServers(sender As Object, e As EventArgs)
        Dim ds As DataSet
        Dim objSummary As LT_ClientSummary = CType(sender, LT_ClientSummary)
        Dim strSQL As String
        strSQL = "Select ComputerID, 'Computers', ' ', Name, LastContact " & _
                 "From Computers " & _
                 "Where LastContact< DATE_ADD(NOW(),INTERVAL -" & CInt(objConfig.Prop("ltsum_OfflineServerInterval", "15")) & " minute)" & _
                 " and ClientID=" & objSummary.ClientID & " and OS Like '%server%' order by LastContact desc"
        ds = m_db.ExecuteDataTable(strSQL)
        DS2LV(ds, objSummary.lstItemData)
        objSummary = Nothing
    End Sub
    ''' <summary>
    ''' Uses the same interval key as the server query but keeps only computers whose OS does not
    ''' contain "server".
    ''' </summary>
    Private Sub getOfflineWorkstations(sender As Object, e As EventArgs)
        Dim ds As DataSet
        Dim objSummary As LT_ClientSummary = CType(sender, LT_ClientSummary)
        Dim strSQL As String
        strSQL = "Select ComputerID, 'Computers', ' ', Name, LastContact " & _
                 "From Computers " & _
                 "Where LastContact< DATE_ADD(NOW(),INTERVAL -" & CInt(objConfig.Prop("ltsum_OfflineServerInterval", "15")) & " minute)" & _
                 " and ClientID=" & objSummary.ClientID & " and OS NOT Like '%server%' order by LastContact desc"
        ds = m_db.ExecuteDataTable(strSQL)
        DS2LV(ds, objSummary.lstItemData)
        objSummary = Nothing
    End Sub
    ''' <summary>
    ''' Fills a list view from the first table of a DataSet using the column layout described at
    ''' getAvgFrag; the data set is disposed when done.
    ''' </summary>
    Private Sub DS2LV(ds As DataSet, lv As ListView)
        lv.Columns.Clear()

        Dim x As ListViewState = PrepareListView(lv)

        Try
            If Not ds Is Nothing Then

                Dim intRowIndex As Integer
                Dim intColIndex As Integer

                ' Headers start at column 3 and are 35 pixels wide; a 7-column alert result gives
                ' 4 headers.
                For intRowIndex = 3 To ds.Tables(0).Columns.Count - 1
                    lv.Columns.Add(ds.Tables(0).Columns(intRowIndex).ColumnName, 35, HorizontalAlignment.Left)
                Next

                If ds.Tables(0).Rows.Count > 0 Then
                    For Each row As DataRow In ds.Tables(0).Rows
                        With lv.Items.Add(row(3).ToString)
                            .Tag = row(0).ToString
                            ' Every row gets its Name from row 0's column 1; because that column
                            ' is a literal within each query, the value is the same for all rows.
                            .Name = ds.Tables(0).Rows(0)(1).ToString
                            For intColIndex = 4 To row.Table.Columns.Count - 1
                                .SubItems.Add(row(intColIndex).ToString)
                            Next
                        End With
                        ' Removing and then adding the handler leaves exactly one DoubleClick
                        ' subscription however many rows or calls there are.
                        RemoveHandler lv.DoubleClick, AddressOf ItemData_DoubleClick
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

        ' Paired with PrepareListView above; it still runs if filling fails, because that error is
        ' caught inside the Try block.
        FinishListView(x, True)

    End Sub
    ''' <summary>
    ''' Gives the summary panel focus whenever it scrolls and does not already have it.
    ''' </summary>
    Private Sub pnlSummary_Scroll(sender As Object, e As System.Windows.Forms.ScrollEventArgs) Handles pnlSummary.Scroll
        If Not pnlSummary.Focused Then pnlSummary.Focus()
    End Sub
End Class
