' A per-user dashboard form that shows one user's open tickets, today's time entries, running
' timers and a daily and monthly work summary. Load checks two permissions, restores saved layout,
' and queues LoadAll, which builds context menus and fills each panel. After that, a refresh timer
' reloads parts of the dashboard on a cycle counted by Timercounter, and only while the form has
' focus. Every query goes through objDB, which is assigned in Load, so none of the loaders may run
' before Load. OutOfOfficeClick reads m_ClickedNode, which only treeMain_MouseDown assigns.
Imports EvvaLinCommon
Imports EvvaLinCommon.PermissionsManager

Public Class frmUserDash
    ''' <summary>
    ''' Database object used by every query in the form; it is taken from objdbfrmauto at the start
    ''' of Load.
    ''' </summary>
    Dim objDB As db
    ''' <summary>
    ''' Node under the pointer at the last tree mouse-down; it stays Nothing until
    ''' treeMain_MouseDown runs.
    ''' </summary>
    Dim m_ClickedNode As TreeNode
    ''' <summary>
    ''' Created in refreshToolTips and disposed when the form closes.
    ''' </summary>
    Private tTip As ToolTip
    ''' <summary>
    ''' ORDER BY text handed to SetOrderby; MakeTicketWhere sets it back to contact-date descending
    ''' on every call.
    ''' </summary>
    Dim mOrderBy As String
    ''' <summary>
    ''' Ticket select with a correlated subquery that takes the type name of the newest TicketData
    ''' row (highest TicketDataID) as LastAction.
    ''' </summary>
    Dim TicketQuery As String = "select tickets.TicketID,clients.name as clientname,tickets.subject,ticketpriority.name as PriorityName,tickets.requestoremail,tickets.StartedDate,users.Name as username,tickets.DueDate,tickets.ContactDate,tickets.UpdateDate,tickets.UserID, tickets.Status,(Select Ticketdatatypes.Ticketdatatype From TicketData Left Join TicketDataTypes on TicketData.DataType=TicketDataTypes.TicketDataID Where TicketData.ticketid=tickets.ticketid Order by TicketData.TicketDataID DESC limit 1) as LastAction,Tickets.priority  from  (((( Tickets JOIN Ticketpriority on TicketPriority.Priority=Tickets.Priority) LEFT JOIN clients ON Clients.ClientID=Tickets.clientid) LEFT JOIN Projects ON Projects.ProjectID=Tickets.Projectid) LEFT JOIN Computers ON Computers.ComputerID=Tickets.ComputerID) LEFT JOIN Users ON Users.UserID=Tickets.UserID "
    ''' <summary>
    ''' Counts refresh ticks and picks which refresh each tick runs; tmRefresh_Elapsed sets it back
    ''' after it passes 600.
    ''' </summary>
    Dim Timercounter As Integer = 0

    ''' <summary>
    ''' Parameterless wrapper so Close can be queued with BeginInvoke from Load.
    ''' </summary>
    Private Sub CloseMe()
        Close()
    End Sub

    Private Sub frmUserDash_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        objDB = objdbfrmauto
        ' The AppStarting cursor is reset on both exits below: the early permission exit and the
        ' normal end.
        Cursor = Cursors.AppStarting

        ' Both tech-center permissions are required, and lacking either one closes the form.
        If Not g_Permissions.SystemAccess(UserPermissions.TabToggleTechCenter) OrElse
           Not g_Permissions.SystemAccess(UserPermissions.TabToggleTechCenterAlarms) Then
            Cursor = Cursors.Default
            ' Queues the close so it runs after the Load handler returns, instead of closing the
            ' form while it is still being created.
            BeginInvoke(New MethodInvoker(AddressOf CloseMe))
            Exit Sub
        End If

        Try
            ' QAMode defaults to "False", so the title shows the user name unless QA mode is on.
            ' If the setting is not boolean text, CBool throws, and the Catch skips everything
            ' after it in this block, including the layout restore, LoadAll and the timer.
            If Not CBool(objConfig.Prop("QAMode", "False")) Then
                Text = "Tech Center for " & objConfig.Username
            End If
            ' Restores saved bounds for the form and two panels; the Closing handler saves the
            ' same three objects.
            Settings.getObjectBounds(Me)
            Settings.getObjectBounds(pnlUD1Ticket)
            Settings.getObjectBounds(pnlUMTop)

            refreshToolTips()
            ' Queued so the database loads run after the form has finished loading.
            BeginInvoke(New MethodInvoker(AddressOf LoadAll))
            ' Starts the periodic refresh handled by tmRefresh_Elapsed.
            tmRefresh.Enabled = True
            mnuTickets.MenuItems.Add(New MenuItem("-"))
            ' Copies the first group of the main window's context menus into the ticket menu, but
            ' only when that group exists and has items. CloneMenu adds copies, so the originals
            ' stay in the main window's menu.
            If objFrmMain.mnuCMenus.MenuItems.Count > 0 AndAlso
                objFrmMain.mnuCMenus.MenuItems.Item(0).MenuItems.Count > 0 Then
                Dim objmenu As MenuItem
                For Each objmenu In objFrmMain.mnuCMenus.MenuItems.Item(0).MenuItems
                    mnuTickets.MenuItems.Add(objmenu.CloneMenu())
                Next
            End If
        Catch ex As Exception
            ' The error is logged and execution continues, so the cursor is still reset below.
            LogEvent(String.Format("Error While Building ContextMenu in Tech Center. Ex: {0}", ex.Message))
        End Try

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds the menus first, then fills the tickets, time sheet, timers and summary in turn; F5
    ''' repeats the four loads without rebuilding the menus.
    ''' </summary>
    Sub LoadAll()
        buildMenus()
        GEtTickets()
        GetSlips()
        GetASlips()
        GetSummary()
    End Sub

    ''' <summary>
    ''' Restores a minimized window whenever it is activated, for example when it is brought forward
    ''' from elsewhere.
    ''' </summary>
    Private Sub mActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub

    ''' <summary>
    ''' Builds the context menus for the timer list, the alarm actions, the time sheet and the
    ''' summary panel.
    ''' </summary>
    Sub buildMenus()

        'TIMERS
        Dim TimerMenu As New ContextMenu()

        ' All seven timer actions share TimersClick2, which passes the clicked item on as sender,
        ' so the shared timer handler tells the actions apart by that item.
        TimerMenu.MenuItems.Add(MireVia.Localization.LocalizationService.Instance.GetString("frmMain", "TimersMenu_AddTimer.Text", True), New EventHandler(AddressOf TimersClick2))
        TimerMenu.MenuItems.Add(MireVia.Localization.LocalizationService.Instance.GetString("frmMain", "TimersMenu_StartTimer.Text", True), New EventHandler(AddressOf TimersClick2))
        TimerMenu.MenuItems.Add(MireVia.Localization.LocalizationService.Instance.GetString("frmMain", "TimersMenu_StopTimer.Text", True), New EventHandler(AddressOf TimersClick2))
        TimerMenu.MenuItems.Add(MireVia.Localization.LocalizationService.Instance.GetString("frmMain", "TimersMenu_TimerNotes.Text", True), New EventHandler(AddressOf TimersClick2))
        TimerMenu.MenuItems.Add(MireVia.Localization.LocalizationService.Instance.GetString("frmMain", "TimersMenu_FinishTimer.Text", True), New EventHandler(AddressOf TimersClick2))
        TimerMenu.MenuItems.Add(MireVia.Localization.LocalizationService.Instance.GetString("frmMain", "TimersMenu_DeleteTimer.Text", True), New EventHandler(AddressOf TimersClick2))
        TimerMenu.MenuItems.Add(MireVia.Localization.LocalizationService.Instance.GetString("frmMain", "TimersMenu_TimerProperties.Text", True), New EventHandler(AddressOf TimersClick2))
        ' GetASlips can act as the click handler because its sender and e parameters are optional.
        TimerMenu.MenuItems.Add("Refresh", New EventHandler(AddressOf GetASlips))

        lstTimers.ContextMenu = TimerMenu

        'Alarms

        Dim mnuAcontext As New ContextMenu()
        Dim objNewMenu As MenuItem

        ' Alarm menu with two actions: opening a new ticket and setting the tech location.
        objNewMenu = New MenuItem()
        objNewMenu.Text = "Create Ticket"
        AddHandler objNewMenu.Click, New EventHandler(AddressOf NewTicket)
        mnuAcontext.MenuItems.Add(objNewMenu)

        objNewMenu = New MenuItem()
        objNewMenu.Text = "Set Tech Location"
        AddHandler objNewMenu.Click, New EventHandler(AddressOf OutOfOfficeClick)
        mnuAcontext.MenuItems.Add(objNewMenu)


        'Update Timeslip

        Dim mnuActivity As New ContextMenu()
        Dim refresh As New MenuItem()
        refresh.Text = "Refresh"
        AddHandler refresh.Click, New EventHandler(AddressOf GetSlips)
        mnuActivity.MenuItems.Add(refresh)
        ' Clones the second group of the main window's context menus into the time sheet menu,
        ' between separators; it is skipped when there are fewer than two groups or the second is
        ' empty.
        If objFrmMain.mnuCMenus.MenuItems.Count > 1 AndAlso
            objFrmMain.mnuCMenus.MenuItems.Item(1).MenuItems.Count > 0 Then

            mnuActivity.MenuItems.Add(New MenuItem("-"))

            Dim objmenu As MenuItem
            For Each objmenu In objFrmMain.mnuCMenus.MenuItems.Item(1).MenuItems
                mnuActivity.MenuItems.Add(objmenu.CloneMenu())
            Next
            mnuActivity.MenuItems.Add(New MenuItem("-"))

        End If
        lstTimeSheet.ContextMenu = mnuActivity

        ' Daily Sumary

        Dim mnuSummary As New ContextMenu()
        ' Lets the user recompute the summary figures on demand.
        Dim mnuSummaryRefresh As New MenuItem()
        mnuSummaryRefresh.Text = "Refresh"
        AddHandler mnuSummaryRefresh.Click, New EventHandler(AddressOf GetSummary)
        mnuSummary.MenuItems.Add(mnuSummaryRefresh)

        pnlD5Sumary.ContextMenu = mnuSummary
    End Sub

    ''' <summary>
    ''' Sets the user's status to 3 with the client taken from m_ClickedNode, which
    ''' treeMain_MouseDown must set first. Depths 2, 3 and 4 all resolve to the Tag of the depth-2
    ''' ancestor. Any other depth changes nothing.
    ''' </summary>
    Sub OutOfOfficeClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If NodeDepth(m_ClickedNode.FullPath) = 2 Then
            ' The client ID comes from the node's Tag through CStr and is placed straight into the
            ' SQL; StatusMSG is cleared so no earlier message stays with the new status.
            objDB.Execute("Update users_extend Set Status=3,ClientID=" & CStr(m_ClickedNode.Tag) & ",StatusMSG='' where UserID=" & g_Permissions.User.UserID)
        ElseIf NodeDepth(m_ClickedNode.FullPath) = 3 Then
            objDB.Execute("Update users_extend Set Status=3,ClientID=" & CStr(m_ClickedNode.Parent.Tag) & ",StatusMSG='' where UserID=" & g_Permissions.User.UserID)
        ElseIf NodeDepth(m_ClickedNode.FullPath) = 4 Then
            objDB.Execute("Update users_extend Set Status=3,ClientID=" & CStr(m_ClickedNode.Parent.Parent.Tag) & ",StatusMSG='' where UserID=" & g_Permissions.User.UserID)
        End If
    End Sub

    ''' <summary>
    ''' Passes the menu item as sender and Nothing as event args to the main form's ticket window
    ''' opener.
    ''' </summary>
    Sub NewTicket(ByVal sender As Object, ByVal e As System.EventArgs)
        objFrmMain.OpenWindow_Ticket(sender, Nothing)
    End Sub

    ''' <summary>
    ''' Shows a wait cursor while the shared timer handler acts, then reloads the timer list so it
    ''' reflects the change.
    ''' </summary>
    Friend Sub TimersClick2(ByVal sender As Object, ByVal e As EventArgs)
        Cursor = Cursors.WaitCursor
        g_Timers.TimersClick(sender, e)
        GetASlips()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Saves the bounds that Load restored, notifies g_OpenWindows of the close, then disposes the
    ''' tooltip if refreshToolTips created one.
    ''' </summary>
    Private Sub frmUserDash_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Settings.setObjectBounds(Me)
        Settings.setObjectBounds(pnlUD1Ticket)
        Settings.setObjectBounds(pnlUMTop)
        g_OpenWindows.Close(sender, e)
        If tTip IsNot Nothing Then
            tTip.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Maps the clicked column index to its SQL column for SetOrderby, then reloads the tickets;
    ''' any column past 5 changes no ordering but still triggers the reload.
    ''' </summary>
    Private Sub lstTickets_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs)
        Select Case e.Column
            Case 0
                SetOrderby(mOrderBy, "Tickets.TicketID")
            Case 1
                SetOrderby(mOrderBy, "Clients.Name")
            Case 2
                SetOrderby(mOrderBy, "Tickets.Subject")
            Case 3
                SetOrderby(mOrderBy, "Tickets.RequestorEmail")
            Case 4
                SetOrderby(mOrderBy, "Users.Name")
            Case 5
                SetOrderby(mOrderBy, "Tickets.Priority")
        End Select
        GEtTickets()

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click, MenuItem2.Click, MenuItem3.Click, MenuItem8.Click, MenuItem9.Click, MenuItem5.Click, MenuItem6.Click, MenuItem7.Click, MenuItem10.Click, MenuItem11.Click, MenuItem12.Click
        Dim objmenu As MenuItem = CType(sender, MenuItem)
    End Sub

    ''' <summary>
    ''' Always replaces tTip with a new ToolTip; only when the ShowToolTips setting is true does it
    ''' clear it, set a one-second delay and attach the form title.
    ''' </summary>
    Sub refreshToolTips()
        With Me
            tTip = New ToolTip()
            ''Set the ToolTip text.
            If CBool(objConfig.Windows("ShowToolTips")) = True Then
                tTip.RemoveAll()
                tTip.InitialDelay = 1000
                SetupToolTip(tTip, Me.Text, ToolTipType.Default)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Describes the ticket list to the LabListView through a properties object: fields, visible
    ''' and hidden columns, the FROM body, the id column, filters, formatting, icons and the WHERE
    ''' text. On the first call it binds that object and objDB to lstTickets; on later calls it only
    ''' refreshes.
    ''' </summary>
    Private Sub GEtTickets(Optional ByVal sender As Object = Nothing, Optional ByVal e As EventArgs = Nothing)
        Dim mListView As LabListView = Nothing
        Dim lvProperties As New EvvaLin.Interfaces.ILabListView.LabListViewProperties
        With lvProperties
            ' The backtick aliases are the display names that columnlist, hiddenlist,
            ' filterControl and formatControl refer to. Ticket Due Date is filled only when the
            ' due date is later than the start date, and Ticket Updated is 'True' when the contact
            ' date is later than the update date.
            .fieldlist = LabListView_Agent_LinkFields() & "tickets.TicketID as `Ticket ID`,tickets.Subject as `Ticket Subject`,ticketpriority.name as `Ticket Priority`,tickets.requestoremail as `Ticket Email`,tickets.StartedDate as `Ticket Started Date`,users.Name as `Ticket Owner`,Convert(IF(Tickets.DueDate>Tickets.StartedDate;;tickets.DueDate;;NULL) using UTF8) as `Ticket Due Date`,tickets.ContactDate as `Ticket Last Contact Date`,tickets.UpdateDate as `Ticket Last Update Date`,IF(tickets.ContactDate > tickets.UpdateDate;;'True';;'False') as `Ticket Updated`,tickets.UserID, tickets.Status as `Ticket Status #`,(Select Ticketdatatypes.Ticketdatatype From TicketData Straight_Join TicketDataTypes on TicketData.DataType=TicketDataTypes.TicketDataID Where TicketData.ticketid=tickets.ticketid Order by TicketData.TicketDataID DESC limit 1) as `Ticket Last Action`,(Select Substring_Index(ticketdata.data;;'<-Message Headers->';;1) From TicketData Where TicketData.DataType=1 and TicketData.ticketid=tickets.ticketid Order by TicketData.TicketDataID ASC limit 1) as `Ticket Request`,(Select Substring_Index(Ticketdata.data;;'<-Message Headers->';;1) From TicketData Where TicketData.DataType=6 and TicketData.ticketid=tickets.ticketid Order by TicketData.TicketDataID DESC limit 1) as `Ticket Finish`,Tickets.Priority as `Ticket Priority #`,Tickets.CCEmail as `Ticket CC Email`,Tickets.Level as `Ticket Level`,DateDiff(NOW();;Tickets.StartedDate) as `Ticket Age`,DateDiff(NOW();;Tickets.UpdateDate) as `Ticket Days Since Last`,TimeStampDiff(Hour;;Tickets.startedDate;;NOW()) as `Ticket Age in Hours`,TimeStampDiff(Hour;;Tickets.UpdateDate;;NOW()) as `Ticket Hours Since Last`,TicketStatus.TicketStatus as `Ticket Status`,Projects.Name as `Project Name`, Projects.Description as `Project Description`, Projects.Started as `Project Started Date`, Projects.Finished as `Project Finished Date`, (Select Name From Users Where USerID=Projects.Leader) as `Project Leader`, Projects.DateDue as `Project Due Date`,infocategory.CategoryName as `Infobase Category`, infocategory.Keywords as `Infobase Keywords`, infocategory.Description as `Infobase Description`"
            .columnlist = "Ticket ID,Client Name,Ticket Subject,Ticket Age,Ticket Status,Ticket Priority,Ticket Email,Ticket Started Date,Ticket Owner,Ticket Due Date"
            ' Hidden fields are still selected so the format and icon rules can test them.
            .hiddenlist = "Ticket Status #,Ticket Age in Hours,Ticket Priority #,Ticket Updated"
            .body = "from (((((((( Tickets Straight_JOIN Ticketpriority on TicketPriority.Priority=Tickets.Priority) Straight_JOIN TicketStatus on TicketStatus.TicketStatusID=Tickets.Status) LEFT JOIN clients ON Clients.ClientID=Tickets.clientid) LEFT JOIN Projects ON Projects.ProjectID=Tickets.Projectid) LEFT JOIN Computers ON Computers.ComputerID=Tickets.ComputerID)  LEFT JOIN Locations ON Computers.LocationID=Locations.LocationID)  Left Join Contacts on Contacts.ContactID=Computers.ContactID) LEFT JOIN infocategory ON infocategory.ID=Tickets.Category) LEFT JOIN Users ON Users.UserID=Tickets.UserID"
            .idColumn = "Tickets.TicketID"
            .groupField = ""
            .sortField = "Ticket Started Date"
            .filterControl = "Project Total Time,0,0,,1|Ticket Last Action,0,0,,1|Ticket Request,0,0,,1|Ticket Finish,0,0,,1|Time Spent,0,0,,1|Time Finish Time,0,0,,1|"
            ' Pipe-separated rules, one per column. Thresholds come from TicketOldHours (default
            ' 1) and TicketHighPriority (default 15). Each colour is taken as hex with its first
            ' two digits dropped, so FF336699 becomes 336699; this assumes Hex returns eight
            ' digits.
            .formatControl = "Ticket ID,A,,,1,,0,#,|Ticket Age in Hours,A,,,1,,0,, hrs,3," & objConfig.Prop("TicketOldHours", "1").ToString() & ",1," & Hex(objConfig.Colors("TicketOld")).Substring(2) & ",,2|Ticket Age,A,,,1,,0,, days|Ticket Priority #,A,,,2,,0,,,3," & objConfig.Prop("TicketHighPriority", "15").ToString() & ",1," & Hex(objConfig.Colors("HighPriority")).Substring(2) & ",,2|Ticket Updated,A,,,1,,0,,,1,True,1," & Hex(objConfig.Colors("TicketUpdated")).Substring(2) & ",,2|Ticket Status,A,,,2,,0,,,|Ticket Days Since Last,A,,,1,,0,, days|Ticket Hours Since Last,A,,,1,,0,, hrs|Ticket Priority,A,,,2,,0,,|Ticket Status #,A,,,2,,0,,,1,4,0,000000,,2|Ticket Due Date,A,,,2,Not Set,0,,|CPU Usage,A,,,2,,0,,%,3,90,1,FF0000,,1|MAC,A,,,2,,0,,|Memory Total,A,,,1,,0,,mb|Memory Avail,A,,,1,,0,,mb|Project Finished Date,A,,,1,In Progress,0,,|Project Due Date,A,,,1,Not Set,0,,|"
            .iconControl = "90|Ticket Status #|1,1,89|1,2,90|1,3,91|1,4,87|"
            .imageList = objFrmMain.imgListNav
            ' Replace removes every occurrence of the exact text WHERE, leaving only the
            ' conditions.
            .where = MakeTicketWhere(2, True).Replace("WHERE", "")
            ' This later assignment replaces the Ticket Started Date sort set above.
            .sortField = "Ticket Last Contact Date"
            mListView = lstTickets
            .settingsName = "frmTickets_UserDash"

            If mListView IsNot Nothing Then
                ' A Nothing m_objdb marks a list view that has not been set up yet, so this branch
                ' runs only on the first load.
                If mListView.m_objdb Is Nothing Then
                    With mListView
                        .Visible = True
                        .SearchVisibleColumnsToolStripMenuItem.Checked = True
                        .WildCardSearchToolStripMenuItem.Checked = True
                        .Properties = lvProperties
                        .m_objdb = objDB

                        LabListview_LinkMenus(mListView, "", "", "", 0, 0, "", "")
                        .RefreshList()
                    End With
                Else
                    mListView.Visible = True
                    mListView.RefreshList()
                End If

            End If
        End With
        lvProperties = Nothing
    End Sub

    ''' <summary>
    ''' Builds the ticket WHERE clause from the status ceiling, the user's preferred clients, the
    ''' router flag and ticket-based security. If anything throws, it returns whatever text had been
    ''' built by then, which is "" when the failure comes first.
    ''' </summary>
    Private Function MakeTicketWhere(ByVal Status As Integer, Optional ByVal LimitUser As Boolean = False) As String
        MakeTicketWhere = ""
        Try
            Dim objPermissions As PermissionsManager = g_Permissions
            Dim mClientWhere As String = ClientWhere("", False, "Tickets", False, Nothing)
            ' A preferred-client CSV of exactly "0" adds no client filter. Otherwise a router also
            ' sees client 0: for preferred clients 4 and 9 it gets "Tickets.ClientID in (0,4,9)",
            ' while a non-router gets "in (4,9)".
            If SqlHelper.IntegerListToCSV(objPermissions.User.PreferredClients) = "0" Then
                MakeTicketWhere = "WHERE  Tickets.Status<=" & Status
            ElseIf objPermissions.User.TicketRouter Then
                MakeTicketWhere = "WHERE  Tickets.Status<=" & Status & " AND Tickets.ClientID in (0," & SqlHelper.IntegerListToCSV(objPermissions.User.PreferredClients) & ") "
            Else
                MakeTicketWhere = "WHERE  Tickets.Status<=" & Status & " AND Tickets.ClientID in (" & SqlHelper.IntegerListToCSV(objPermissions.User.PreferredClients) & ") "
            End If
            ' The owner restriction is added on every path.
            MakeTicketWhere = MakeTicketWhere & " AND Tickets.UserID=" & objPermissions.User.UserID
            If objPermissions.TicketBasedSecurity = False Then
                'Get all Tickets Meant for this User, either Assigned To this User, or Are Unassigned
                If objPermissions.User.TicketRouter Then
                    ' Routers may also see tickets with client 0; others always exclude client 0,
                    ' with or without the extra ClientWhere condition.
                    If mClientWhere.Length > 0 Then MakeTicketWhere = MakeTicketWhere & " AND (Tickets.ClientID=0 OR " & mClientWhere & ") "
                Else
                    If mClientWhere.Length > 0 Then
                        MakeTicketWhere = MakeTicketWhere & " AND Tickets.ClientID<>0 AND " & mClientWhere
                    Else
                        MakeTicketWhere = MakeTicketWhere & " AND Tickets.ClientID<>0 "
                    End If
                End If
            Else
                'Just Get Tickets Assigned Directly to This User
                MakeTicketWhere = MakeTicketWhere & " AND Tickets.UserID=" & objPermissions.User.UserID & " AND Tickets.Status<3 "
            End If
            ' Resets the ticket ordering each time the clause is built.
            mOrderBy = " ORDER BY Tickets.ContactDate DESC"

            objPermissions = Nothing
        Catch ex As Exception
        End Try
    End Function

    Private Sub lstTickets_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        objFrmMain.OpenWindow_Ticket(sender, e)
    End Sub

    ''' <summary>
    ''' Lists the user's unbilled entries dated today, with the TimeSlipID in Tag.
    ''' </summary>
    Friend Sub GetSlips(Optional ByVal sender As Object = Nothing, Optional ByVal e As EventArgs = Nothing)
        ' The state returned by PrepareListView must be handed back to FinishListView after the
        ' rows are added.
        Dim mlvstate As ListViewState = PrepareListView(lstTimeSheet)
        ' The date bound is today at 00:00:00, so only unbilled entries from midnight onward are
        ' listed.
        objDB.SQLString = "select timeslips.TimeSlipID,clients.name as clientname,tickets.TicketID,tickets.subject,timeslips.Hours,timeslips.Mins,timeslips.Date,timeslips.Description,TimeCategory.Name from ((timeslips LEFT JOIN clients ON Clients.ClientID=Timeslips.clientid) LEFT JOIN Tickets ON Tickets.TicketID=Timeslips.TicketID) Left Join TimeCategory on TimeCategory.ID=TimeSlips.Category Where billed=0 and timeslips.UserID=" & g_Permissions.User.UserID & " and timeslips.Date >= '" & Now.ToString("yyyy-MM-dd 00:00:00") & "'"
        Dim count As Integer

        Dim mColor As Color = Color.WhiteSmoke
        Dim mRow As DataRow
        Dim mDT As DataSet = objDB.ExecuteDataTable(objDB.SQLString)

        ' A Nothing result or no rows adds nothing, and the list goes straight to FinishListView.
        If mDT IsNot Nothing AndAlso mDT.Tables(0).Rows.Count > 0 Then
            For Each mRow In mDT.Tables(0).Rows
                mColor = swapColor(mColor)
                Try
                    ' Shows the client name, then subject, Hours and Mins as sub-items; each null
                    ' becomes an empty string so every row has the same number of columns.
                    With lstTimeSheet.Items.Add(mRow.Item(1).ToString)
                        .Tag = mRow.Item(0).ToString
                        .UseItemStyleForSubItems = True
                        If Not mRow.IsNull(3) Then
                            .SubItems.Add(mRow.Item(3).ToString)
                        Else
                            .SubItems.Add("")
                        End If
                        If Not mRow.IsNull(4) Then
                            .SubItems.Add(mRow.Item(4).ToString)
                        Else
                            .SubItems.Add("")
                        End If
                        If Not mRow.IsNull(5) Then
                            .SubItems.Add(mRow.Item(5).ToString)
                        Else
                            .SubItems.Add("")
                        End If

                        .BackColor = swapColor(mColor)

                    End With

                Catch
                End Try
                count += 1
            Next
        End If

        Try
            ' Inside Try because mDT may be Nothing when the query returned nothing.
            mDT.Dispose()
        Catch
        End Try
        mDT = Nothing

        FinishListView(mlvstate, True)
        mlvstate = Nothing

    End Sub

    ''' <summary>
    ''' Fills lstTimers with a fixed sub-item layout: 1 subject, 2 minutes (later replaced by
    ''' display text), 3 start time, 4 timer start, 5 raw minutes. The refresh tick reads indexes 4
    ''' and 5, so their order must not change.
    ''' </summary>
    Friend Sub GetASlips(Optional ByVal sender As Object = Nothing, Optional ByVal e As EventArgs = Nothing)
        Dim mlvstate As ListViewState = PrepareListView(lstTimers)
        objDB.SQLString = "select Timers.TimerID,clients.name as clientname,tickets.TicketID,tickets.subject,timers.minutes,timers.timerstart,timers.running,timers.starttime from ((timers LEFT JOIN Tickets ON Tickets.TicketID=timers.TicketID) LEFT JOIN clients ON Clients.ClientID=tickets.clientid) " & " Where timers.UserID=" & g_Permissions.User.UserID
        Dim count As Integer
        Dim mInt As Integer

        Dim mColor As Color = Color.WhiteSmoke
        Dim mRow As DataRow
        Dim mDT As DataSet = objDB.ExecuteDataTable(objDB.SQLString)

        If mDT IsNot Nothing AndAlso mDT.Tables(0).Rows.Count > 0 Then
            For Each mRow In mDT.Tables(0).Rows
                mColor = swapColor(mColor)
                Try
                    With lstTimers.Items.Add(mRow.Item(1).ToString)
                        .Tag = mRow.Item(0).ToString
                        .UseItemStyleForSubItems = True
                        If Not mRow.IsNull(3) Then
                            ' Subjects longer than 20 characters are cut to their first 20;
                            ' Math.Min leaves shorter ones whole.
                            .SubItems.Add(mRow.Item(3).ToString.Substring(0, Math.Min(20, mRow.Item(3).ToString.Length)))
                        Else
                            .SubItems.Add("")
                        End If
                        If Not mRow.IsNull(4) Then
                            .SubItems.Add(mRow.Item(4).ToString)
                        Else
                            .SubItems.Add("")
                        End If
                        If Not mRow.IsNull(7) Then
                            .SubItems.Add(mRow.Item(7).ToString)
                        Else
                            .SubItems.Add("")
                        End If
                        If Not mRow.IsNull(5) Then
                            .SubItems.Add(mRow.Item(5).ToString)
                        Else
                            ' A missing timer start is filled with the current time, so later date
                            ' parsing of index 4 has a value.
                            .SubItems.Add(Now.ToString)
                        End If
                        ' Keeps the stored minutes unformatted at index 5, because index 2 is
                        ' overwritten with display text below.
                        If Not mRow.IsNull(4) Then
                            .SubItems.Add(mRow.Item(4).ToString)
                        Else
                            .SubItems.Add("0")
                        End If
                        .BackColor = swapColor(mColor)
                        ' For a running timer, adds the minutes since its start to the stored
                        ' total: 30 stored minutes plus a start 45 minutes ago gives 75 before
                        ' formatting.
                        If CBool(mRow.Item(6)) Then
                            mInt = CInt(DateDiff(DateInterval.Minute, CDate(mRow.Item(5)), LTNow(True)))
                            If mInt > 0 Then
                                .SubItems(2).Text = CStr(CInt(.SubItems(5).Text) + mInt)
                            End If
                            mInt = 0
                            ' Image 8 starts the running-timer cycle that the refresh tick
                            ' advances from 8 through 15.
                            .ImageIndex = 8
                            .BackColor = Color.FromArgb(CInt(objConfig.Colors("TimerActive")))
                        Else
                            .ImageIndex = 7
                        End If
                        .SubItems(2).Text = GetTimeForDisplay(CInt(.SubItems(2).Text))
                    End With

                Catch
                End Try
                count += 1
            Next
        End If

        Try
            mDT.Dispose()
        Catch
        End Try
        mDT = Nothing

        FinishListView(mlvstate, True)
        mlvstate = Nothing

    End Sub

    Private Sub GetSummary(Optional ByVal sender As Object = Nothing, Optional ByVal e As EventArgs = Nothing)
        ' Sums minutes as Hours*60+Mins. `Date` >= 'yyyy-MM-dd' counts everything from midnight
        ' today. An empty or non-numeric result shows as 0.
        Dim tempstr As String = objDB.GetValue(
            "Select Sum((Hours*60)+Mins) From TimeSlips Where `Date`>='" & Now.ToString("yyyy-MM-dd") &
            "' and UserID=" & g_Permissions.User.UserID, "0")
        ' Percent of an 8-hour (480-minute) day: 300 minutes gives CInt(62.5), which is 62 under
        ' banker's rounding, and the hours become 5, so the text is "5/62%".
        Dim Int As Integer
        If IsNumeric(tempstr) AndAlso CInt(tempstr) > 0 Then
            Int = CInt(CInt(tempstr) / (60 * 8) * 100)
            tempstr = CStr(Math.Round(CInt(tempstr) / 60, 2))
        Else
            Int = 0
            tempstr = "0"
        End If

        txtSumHours.Text = tempstr & "/" & Int & "%"
        '*************Build and populate Chart*************

        TicketChart.Clear()
        ' Month-to-date minutes drive the chart and the monthly text.
        tempstr = objDB.GetValue(
            "Select Sum((Hours*60)+Mins) From TimeSlips Where `Date`>'" & Now.ToString("yyyy-MM-01") & "' and UserID=" _
            & g_Permissions.User.UserID, "0")
        If IsNumeric(tempstr) AndAlso CInt(tempstr) > 0 Then
            TicketChart.AddValue(CInt(tempstr), Color.FromArgb(CInt(objConfig.Colors("TechCenterWork"))), "Recorded Time")
            ' The unrecorded slice is the target minus the recorded time, floored at 0. The target
            ' is (Day \ 7 + 1) * 16 * 150: on day 10 that is 2 * 2400 = 4800. With 3000 recorded,
            ' the percent is Math.Round(62.5) = 62 and the hours are 50.
            TicketChart.AddValue(Math.Max(0, CInt(((Now.Day) \ 7 + 1) * 16 * 150) - CInt(tempstr)),
                                 Color.FromArgb(CInt(objConfig.Colors("TechCenterWaste"))), "Unrecorded Time")
            Int = CInt(Math.Round(CInt(tempstr) / CInt(((Now.Day) \ 7 + 1) * 16 * 150) * 100, 0))
            tempstr = CStr(Math.Round(CInt(tempstr) / 60, 2))
        Else
            ' With nothing recorded, the chart shows a zero slice next to the full target.
            TicketChart.AddValue(0, Color.FromArgb(CInt(objConfig.Colors("TechCenterWork"))), "Recorded Time")
            TicketChart.AddValue(CInt(((Now.Day) \ 7 + 1) * 16 * 150), Color.FromArgb(CInt(objConfig.Colors("TechCenterWaste"))), "Unrecorded Time")

        End If
        txtSumMHours.Text = tempstr & "/" & Int & "%"
        TicketChart.Update()

        ' Counts the user's tickets at status 2, leaving out tickets listed under projects the
        ' user leads. The second query counts those started before today, and the result shows as
        ' total/older. A zero total shows "0/0" without running the second query.
        tempstr = objDB.GetValue(
            "Select Count(*) From Tickets Where ticketid not in (select ticketid from projects Where leader=" &
            g_Permissions.User.UserID & ") and Status=2 and UserID=" & g_Permissions.User.UserID, "0")
        If IsNumeric(tempstr) AndAlso CInt(tempstr) > 0 Then
            Int = CInt(tempstr)
            tempstr =
                objDB.GetValue(
                    "Select Count(*) From Tickets Where ticketid not in (select ticketid from projects Where leader=" &
                    g_Permissions.User.UserID & ") and Status=2 and StartedDate<'" & Now.ToString("yyyy-MM-dd") &
                    "' and UserID=" & g_Permissions.User.UserID, "0")
            If Not IsNumeric(tempstr) OrElse CInt(tempstr) <= 0 Then
                tempstr = "0"
            End If
        Else
            Int = 0
            tempstr = "0"
        End If
        txtSumTikOpen.Text = Int & "/" & tempstr

        ' Average minutes from each ticket's first type-1 TicketData entry to its first type-5
        ' entry, over tickets above status 1 updated after today's date.
        tempstr = objDB.GetValue(
            "select AVG(timestampdiff(MINUTE,(select ticketdatadate from TicketData Where DataType=1 and ticketdata.ticketid=tickets.ticketid order by ticketdatadate limit 1),(select ticketdatadate from TicketData Where DataType=5 and ticketdata.ticketid=tickets.ticketid order by ticketdatadate limit 1))) from tickets Where  ticketid not in (select ticketid from projects Where leader=" &
            g_Permissions.User.UserID & ") and Tickets.Status>1 and Tickets.UpdateDate>'" & Now.ToString("yyyy-MM-dd") &
            "' and UserID=" & g_Permissions.User.UserID, "0")
        If IsNumeric(tempstr) AndAlso CInt(tempstr) > 0 Then
            txtSumAvg.Text = "" & CInt(tempstr) & " Mins"
        Else
            txtSumAvg.Text = "0 Mins"
        End If

        ' The same average, taken over tickets updated after the first of the month.
        tempstr = objDB.GetValue(
            "select AVG(timestampdiff(MINUTE,(select ticketdatadate from TicketData Where DataType=1 and ticketdata.ticketid=tickets.ticketid order by ticketdatadate limit 1),(select ticketdatadate from TicketData Where DataType=5 and ticketdata.ticketid=tickets.ticketid order by ticketdatadate limit 1))) from tickets Where  ticketid not in (select ticketid from projects Where leader=" &
            g_Permissions.User.UserID & ") and Tickets.Status>1 and Tickets.UpdateDate>'" & Now.ToString("yyyy-MM-01") &
            "' and UserID=" & g_Permissions.User.UserID, "0")
        If IsNumeric(tempstr) AndAlso CInt(tempstr) > 0 Then
            txtSumMAvg.Text = "" & CInt(tempstr) & " Mins"
        Else
            txtSumMAvg.Text = "0 Mins"
        End If

        ' Average minutes from the first type-5 entry to the last type-6 entry, over tickets above
        ' status 3 updated this month.
        tempstr = objDB.GetValue(
            "select AVG(timestampdiff(MINUTE,(select ticketdatadate from TicketData Where DataType=5 and ticketdata.ticketid=tickets.ticketid order by ticketdatadate limit 1),(select ticketdatadate from TicketData Where DataType=6 and ticketdata.ticketid=tickets.ticketid order by ticketdatadate DESC limit 1))) from tickets Where  ticketid not in (select ticketid from projects Where leader=" &
            g_Permissions.User.UserID & ") and Tickets.Status>3 and Tickets.UpdateDate>'" & Now.ToString("yyyy-MM-01") &
            "' and UserID=" & g_Permissions.User.UserID, "0")
        If IsNumeric(tempstr) AndAlso CInt(tempstr) > 0 Then
            txtSumMTik.Text = "" & CInt(tempstr) & " Mins"
        Else
            txtSumMTik.Text = "0 Mins"
        End If

        ' Counts this month's updated tickets above status 3; an empty, non-numeric or zero result
        ' shows "0".
        tempstr = objDB.GetValue(
            "Select Count(*) From Tickets Where ticketid not in (select ticketid from projects Where leader=" &
            g_Permissions.User.UserID & ") and `UpdateDate`>'" & Now.ToString("yyyy-MM-01") & "' and status>3 " &
            "and UserID=" & g_Permissions.User.UserID, "0")
        If IsNumeric(tempstr) AndAlso CInt(tempstr) > 0 Then
            txtSumMClosed.Text = tempstr
        Else
            txtSumMClosed.Text = "0"
        End If

        tempstr = ""
        Int = 0
    End Sub

    ''' <summary>
    ''' Opens the time sheet window through the main form.
    ''' </summary>
    Private Sub lstTimeSheet_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles lstTimeSheet.DoubleClick
        objFrmMain.OpenWindow_TimeSheet(sender, e)
    End Sub

    ''' <summary>
    ''' Hit-tests the tree at the pointer. Clicking empty space falls back to the current selection,
    ''' which may be Nothing. The node is selected on any button, so a context menu acts on the node
    ''' under the pointer.
    ''' </summary>
    Private Sub treeMain_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        Dim mTreeView As TreeView = CType(sender, TreeView)
        Dim mPoint As New Point(e.X, e.Y)
        Dim m_SelectedNode As TreeNode = mTreeView.GetNodeAt(mPoint)
        If m_SelectedNode Is Nothing Then
            m_SelectedNode = mTreeView.SelectedNode
        End If
        mTreeView.SelectedNode = m_SelectedNode
        m_ClickedNode = m_SelectedNode
    End Sub

    Private Sub lstAlerts_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) _
        Handles lstTimers.ColumnClick, lstTimeSheet.ColumnClick
        ' Both list views sort through the shared SetListViewSorter on a header click.
        SetListViewSorter(sender, e)
    End Sub

    ''' <summary>
    ''' Adds keypress actions to the Tech Center
    ''' </summary>
    Private Sub frmUserDash_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.F5
                    ' Reruns the four loaders without rebuilding the menus.
                    GEtTickets()
                    GetSlips()
                    GetASlips()
                    GetSummary()
                    Exit Select
                Case Keys.F8
                    Me.Close()
                    Exit Select
                Case Keys.F6
                    Me.Close()
                    Exit Select
                Case Keys.F1
                    OpenHelp(Me.Name)
                    Exit Select
                Case Keys.F11
                    ' Flashes the second child of the main tree's second root node; if the tree
                    ' has fewer nodes, the exception is swallowed below.
                    FlashNode(objFrmMain.treeMain.Nodes(1).Nodes(1))
                Case Else
                    Exit Select
            End Select
        Catch
        End Try
    End Sub

    Private Sub tmRefresh_Elapsed(sender As System.Object, e As System.Timers.ElapsedEventArgs) Handles tmRefresh.Elapsed
        ' Does nothing while the form lacks focus, and Timercounter does not advance then.
        If ContainsFocus = False Then Return
        ' Disabled while working so ticks cannot overlap; it is re-enabled after the Catch, so an
        ' error does not stop the refresh.
        tmRefresh.Enabled = False
        Try
            ' Timercounter is 0 on the first tick, which loads tickets and time entries, as do
            ' ticks 240 and 480. Other multiples of 60, up to 600, load alerts and timers. At 601
            ' the counter resets and the summary reloads, and the next tick counts from 1.
            If Timercounter Mod 240 = 0 Then
                GEtTickets()
                GetSlips()
            ElseIf Timercounter Mod 60 = 0 Then
                getAlerts("0", LTItemType.Computer, 20)
                GetASlips()
            Else
                If Timercounter > 600 Then
                    Timercounter = 0
                    GetSummary()
                Else
                    Dim mInt As Integer
                    Dim mItem As ListViewItem
                    For Each mItem In lstTimers.Items
                        ' Running timers have images 8 to 15. Each tick recomputes their display
                        ' from the base minutes at index 5 plus the minutes since the start at
                        ' index 4, then steps the image, wrapping 15 back to 8.
                        If mItem.ImageIndex > 7 Then
                            mInt = CInt(DateDiff(DateInterval.Minute, CDate(mItem.SubItems(4).Text), LTNow(True)))
                            If mInt > 0 Then
                                mItem.SubItems(2).Text = GetTimeForDisplay(CInt(mItem.SubItems(5).Text) + mInt)
                            End If
                            If mItem.ImageIndex < 15 Then
                                mItem.ImageIndex += 1
                            ElseIf mItem.ImageIndex = 15 Then
                                mItem.ImageIndex = 8
                            End If
                        End If
                    Next
                End If
            End If
            ' An exception earlier in the Try skips this increment, so the same branch runs again
            ' on the next tick.
            Timercounter += 1
        Catch
        End Try
        tmRefresh.Enabled = True
    End Sub

End Class
