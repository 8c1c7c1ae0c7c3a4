' Fills the main form's navigation side panel and handles a set of menu, toolbar, splitter and
' panel events. When a navigation button is clicked, the matching panel is filled lazily. Its
' hosted control is created and wired on first use and reused afterwards. For the tree panels, the
' top-level nodes are cloned from treeMain while a progress form is shown. Holding Ctrl empties a
' panel so it is rebuilt, and Shift forces the tree contents to be copied again. The search box
' sends numeric input to a computer or ticket window when the user's usersec rows allow it, and
' otherwise opens a search window; the remaining handlers toggle panels, resize tool strips and
' pass commands on to the OpenWindow_ and refreshNodes routines.
#Region " Imports "

Imports EvvaLin.Data.Helper
Imports EvvaLin.Data
Imports EvvaLinCommon
Imports EvvaLinCommon.CommonTypes
Imports MireVia.modNavigation
Imports MireVia.frmMainActions

#End Region 'Imports

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Declarations "

#End Region 'Declarations

#Region " TreeView Navigation Buttons "

    ''' <summary>
    ''' Shows the tips form modeless and centred on screen; any failure while creating or showing it
    ''' is swallowed, so the caller carries on.
    ''' </summary>
    Private Sub OpenTips()

        Try
            Dim frmT As New frmTips
            frmT.StartPosition = FormStartPosition.CenterScreen
            frmT.Show()
            frmT.BringToFront()
            ' Only the local reference is dropped here; the form was shown modeless and stays open
            ' on its own.
            frmT = Nothing
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Routes the text typed into the navigation search. A number is first tried as a ComputerID
    ''' listed for the current user in usersec, then as a TicketID whose computer is in one of the
    ''' user's usersec rows. Anything else, or a number matching neither, opens a search window with
    ''' the text. For example, '1234' opens computer 1234 only when the first query returns 1234.
    ''' </summary>
    Private Sub navMain_PerformSearch(ByVal sender As Object) Handles navMain.PerformSearch
        Try
            ' The query result is compared with the typed id itself, so when no row matches and
            ' the '-9999' fallback comes back, the test fails and the ticket check runs next.
            If IsNumeric(sender) AndAlso CInt(objDB.GetValue("select ComputerID from usersec where UserID=" & g_Permissions.User.UserID & " And  ComputerID=" & CInt(sender), "-9999")) = CInt(sender) Then
                objFrmMain.OpenWindow_Computer(Nothing, Nothing, CInt(sender))
            ElseIf IsNumeric(sender) AndAlso objDB.GetValue("Select Tickets.TicketID From Tickets Join UserSec using(ComputerID) Where Usersec.UserID=" & g_Permissions.User.UserID & " and Tickets.TicketID=" & CInt(sender), "-9999") <> "-9999" Then
                objFrmMain.OpenWindow_Ticket(Nothing, Nothing, CInt(sender))
            Else
                objFrmMain.OpenWindow_Search(CStr(sender))
            End If
        Catch
            ' If anything above throws, such as a failed query or a number too large for CInt like
            ' '99999999999' (IsNumeric passes, CInt overflows), the text still goes to a plain
            ' search; a second failure is ignored.
            Try
                objFrmMain.OpenWindow_Search(CStr(sender))
            Catch

            End Try
        End Try


    End Sub


    ''' <summary>
    ''' Fills the navigation panel for the clicked tool strip button, choosing the branch by the
    ''' string value of sender. The button is disabled and a wait cursor is shown while the panel
    ''' loads, and the Finally block restores both even when loading fails. After a load that raises
    ''' no exception, the clicked item's name is stored under the user's registry key as
    ''' LastNavigationButtonClicked.
    ''' </summary>
    Private Sub navMain_ToolStrip_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles navMain.ToolStrip_ItemClicked
        Try
            ' Disabling the item stops a second click from starting another load while a slow
            ' panel is still being filled.
            e.ClickedItem.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' One frmLoadItem is created per click but is shown only by the tree branches;
            ' progress passes (counter, maximum) pairs to its ProgressChanged, and the form is
            ' disposed after the Select.
            Dim load As New frmLoadItem
            Dim progress As modExpansion.ds_ProgressChanged = New modExpansion.ds_ProgressChanged(AddressOf load.ProgressChanged)




            ' Before any panel is switched, unsaved edits in an existing navigation menu control
            ' are written with SaveMenus(True), so moving to another button does not lose them.
            If navMain.Panel_CustomMenus.Controls.Count > 0 Then
                If TypeOf (navMain.Panel_CustomMenus.Controls(0)) Is ucDevXNavigationMenu AndAlso CType(navMain.Panel_CustomMenus.Controls(0), ucDevXNavigationMenu).ItemsChanged Then CType(navMain.Panel_CustomMenus.Controls(0), ucDevXNavigationMenu).SaveMenus(True)
            End If
            ' The cases are lowercase string literals, and Select Case compares them
            ' case-sensitively by default, so sender must carry the key exactly as written.
            Select Case CStr(sender)

                Case "navigationmenus"
                    Dim menucontrol As ucDevXNavigationMenu = Nothing

                    ' Holding Ctrl while clicking discards the current menu control, so a fresh
                    ' one is built below.
                    If My.Computer.Keyboard.CtrlKeyDown Then
                        navMain.Panel_CustomMenus.Controls.Clear()
                    End If



                    ' The menu control is created only when the panel is empty and is hooked to
                    ' modNavigation.MenuItem_Click; later clicks reuse the hosted control.
                    If navMain.Panel_CustomMenus.Controls.Count = 0 Then
                        menucontrol = New ucDevXNavigationMenu()
                        menucontrol.Dock = DockStyle.Fill

                        navMain.pnlNavigationMenus.Controls.Add(menucontrol)
                        AddHandler menucontrol.MenuItem_Click, AddressOf modNavigation.MenuItem_Click
                    Else
                        menucontrol = CType(navMain.Panel_CustomMenus.Controls(0), ucDevXNavigationMenu)
                    End If

                    ' Menus are loaded when the control has no document yet or holds changes; the
                    ' argument allows editing when the user may save navigation or holds the
                    ' modify-searches permission.
                    If menucontrol IsNot Nothing AndAlso (menucontrol.Document Is Nothing OrElse menucontrol.ItemsChanged) Then
                        menucontrol.LoadMenus((g_Permissions.AllowSaveNav OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.PermissionModifySearches)))
                    End If
                    menucontrol = Nothing

                Case "viewall"
                Case "dataviews"
                    Dim treeDataViews As TreeView = Nothing
                    ' GetAsyncKeyState returns a negative value while the key is down, so holding
                    ' Ctrl at click time empties the panel and forces the tree to be rebuilt.
                    If LibWrap.GetAsyncKeyState(Keys.ControlKey) < 0 Then navMain.Panel_DataViews.Controls.Clear()
                    ' A new tree gets the shared navigation image list and the treeMain handlers,
                    ' plus a fixed Operations > Dataviews skeleton whose node keys are used for
                    ' the lookups below.
                    If navMain.Panel_DataViews.Controls.Count = 0 Then
                        treeDataViews = New TreeView
                        With treeDataViews
                            .Name = "treeDataViews"
                            .ImageList = Me.imgListNav
                            .ShowLines = False
                            .Dock = DockStyle.Fill
                        End With
                        navMain.pnlDataViews.Controls.Add(treeDataViews)
                        AddTreeMainHandlers(treeDataViews)


                        treeDataViews.Nodes.Add("node_Operations", FormLocalizer.GetString("Global.Operations"), FormIcons_Enum.Operations, FormIcons_Enum.Operations).Nodes.Add("node_Dataviews", FormLocalizer.GetString("Global.Dataviews"), FormIcons_Enum.Data_View, FormIcons_Enum.Data_View)

                    ElseIf TypeOf (navMain.Panel_DataViews.Controls(0)) Is TreeView Then
                        treeDataViews = CType(navMain.Panel_DataViews.Controls(0), TreeView)
                    End If
                    If treeDataViews IsNot Nothing Then
                        ' Children are copied again only when the Dataviews folder is empty or
                        ' Shift is held; otherwise the existing tree stays as it is.
                        If treeDataViews.Nodes("node_Operations").Nodes("node_Dataviews").Nodes.Count = 0 OrElse LibWrap.GetAsyncKeyState(Keys.ShiftKey) < 0 Then
                            treeDataViews.Nodes("node_Operations").Nodes("node_Dataviews").Nodes.Clear()
                            load.Show()
                            ' maxbar is the number of source nodes, and counter is reported before
                            ' it is incremented. With 5 nodes the reports are 0, 0, 1, 2, 3 and 4,
                            ' each out of 5.
                            Dim maxbar As Integer = treeMain.Nodes("node_Operations").Nodes("node_Dataviews").Nodes.Count
                            Dim counter As Integer = 0
                            progress.Invoke(counter, maxbar)

                            For Each node As TreeNode In treeMain.Nodes("node_Operations").Nodes("node_Dataviews").Nodes
                                ' Each node is cloned, subtree included, because a TreeNode may
                                ' belong to only one tree; adding the original would fail and
                                ' treeMain would lose nothing only with a copy.
                                Dim newnode As TreeNode = CType(node.Clone, TreeNode)
                                If treeDataViews IsNot Nothing AndAlso newnode IsNot Nothing Then
                                    treeDataViews.Nodes("node_Operations").Nodes("node_Dataviews").Nodes.Add(newnode)
                                End If
                                newnode = Nothing
                                progress.Invoke(counter, maxbar)
                                counter += 1
                            Next

                            ' Expands Operations and its first child, Dataviews, so the copied
                            ' list is visible at once.
                            treeDataViews.Nodes(0).Expand()
                            treeDataViews.Nodes(0).Nodes(0).Expand()


                            ' A final pair of zeros is reported once copying ends.
                            progress.Invoke(0, 0)
                            counter = 0
                            maxbar = 0
                        End If
                    End If
                    treeDataViews = Nothing
                Case "tickets"
                    ' The ticket inbox is built for the current user, and its OpenTicket event
                    ' goes to the same double-click handler used by tree nodes.
                    Dim ticketInbox As ucTicketInbox = Nothing
                    If LibWrap.GetAsyncKeyState(Keys.ControlKey) < 0 Then navMain.Panel_Tickets.Controls.Clear()
                    If navMain.Panel_Tickets.Controls.Count = 0 Then
                        ticketInbox = New ucTicketInbox(g_Permissions.User.UserID)
                        ticketInbox.Dock = DockStyle.Fill
                        navMain.Panel_Tickets.Controls.Add(ticketInbox)
                        AddHandler ticketInbox.OpenTicket, AddressOf treeView_NodeMouseDoubleClick


                    ElseIf TypeOf (navMain.Panel_Tickets.Controls(0)) Is ucTicketInbox Then
                        ticketInbox = CType(navMain.Panel_Tickets.Controls(0), ucTicketInbox)
                    End If
                    ' Initialize is called on every click, for a newly created inbox and for a
                    ' reused one alike.
                    If ticketInbox IsNot Nothing Then ticketInbox.Initialize()

                    ticketInbox = Nothing
                Case "alerts"
                    Dim ucAlerts As ucAlerts = Nothing
                    If LibWrap.GetAsyncKeyState(Keys.ControlKey) < 0 Then navMain.Panel_Alerts.Controls.Clear()
                    If navMain.Panel_Alerts.Controls.Count = 0 Then
                        ' The alerts control receives the user's preferred client ids as a
                        ' comma-separated list in ID, with Type set to 1; LoadAlerts runs on every
                        ' click.
                        ucAlerts = New ucAlerts("0", Nothing)
                        With ucAlerts
                            .BackColor = Color.White
                            .Dock = DockStyle.Fill
                            .ID = SqlHelper.IntegerListToCSV(g_Permissions.User.PreferredClients)
                            .Type = 1
                        End With
                        navMain.Panel_Alerts.Controls.Add(ucAlerts)
                    ElseIf TypeOf (navMain.Panel_Alerts.Controls(0)) Is ucAlerts Then
                        ucAlerts = CType(navMain.Panel_Alerts.Controls(0), ucAlerts)
                    End If
                    ucAlerts.LoadAlerts()
                    ucAlerts = Nothing
                Case "clientsummary"
                    Dim clientSummary As ucClientSummary = Nothing
                    If LibWrap.GetAsyncKeyState(Keys.ControlKey) < 0 Then navMain.Panel_ClientSummary.Controls.Clear()
                    If navMain.Panel_ClientSummary.Controls.Count = 0 Then
                        ' The client summary passes its progress and status events to the form's
                        ' setProgress and setStatus; getClientInfo runs on every click.
                        clientSummary = New ucClientSummary()
                        navMain.Panel_ClientSummary.Controls.Add(clientSummary)
                        clientSummary.Dock = DockStyle.Fill
                        AddHandler clientSummary.ProgressChanged, AddressOf setProgress
                        AddHandler clientSummary.StatusChanged, AddressOf setStatus
                    ElseIf TypeOf (navMain.Panel_ClientSummary.Controls(0)) Is ucClientSummary Then
                        clientSummary = CType(navMain.Panel_ClientSummary.Controls(0), ucClientSummary)
                    End If
                    clientSummary.getClientInfo()
                    clientSummary = Nothing
                Case "clients"
                    Dim treeClients As TreeView = Nothing
                    If LibWrap.GetAsyncKeyState(Keys.ControlKey) < 0 Then navMain.Panel_Clients.Controls.Clear()
                    ' The client tree shares the mnuTreeMain context menu and the treeMain
                    ' handlers, and starts with a single node_Clients root that the copy loop
                    ' fills.
                    If navMain.Panel_Clients.Controls.Count = 0 Then
                        treeClients = New TreeView
                        With treeClients
                            .Name = "treeClients"
                            .ImageList = Me.imgListNav
                            .ShowLines = False
                            .Dock = DockStyle.Fill

                        End With
                        navMain.Panel_Clients.Controls.Add(treeClients)
                        treeClients.ContextMenu = mnuTreeMain

                        AddTreeMainHandlers(treeClients)

                        treeClients.Nodes.Add("node_Clients", FormLocalizer.GetString("Global.Clients"), FormIcons_Enum.Client_Group, FormIcons_Enum.Client_Group)
                    ElseIf TypeOf (navMain.Panel_Clients.Controls(0)) Is TreeView Then

                        treeClients = CType(navMain.Panel_Clients.Controls(0), TreeView)
                    End If

                    If treeClients IsNot Nothing Then
                        ' The same rule as for data views applies: copy again when the root is
                        ' empty or Shift is held.
                        If treeClients.Nodes("node_Clients").Nodes.Count = 0 OrElse LibWrap.GetAsyncKeyState(Keys.ShiftKey) < 0 Then
                            treeClients.Nodes("node_Clients").Nodes.Clear()
                            load.Show()
                            ' maxbar counts every client in treeMain, including those the filter
                            ' below drops, so the bar advances once per source node.
                            Dim maxbar As Integer = treeMain.Nodes("node_Clients").Nodes.Count
                            Dim counter As Integer = 0
                            progress.Invoke(counter, maxbar)

                            For Each node As TreeNode In treeMain.Nodes("node_Clients").Nodes
                                Dim newnode As TreeNode = CType(node.Clone, TreeNode)
                                If treeClients IsNot Nothing AndAlso newnode IsNot Nothing Then
                                    ' A preferred-client list of "0" shows every client. Those
                                    ' clients expand only when they have more than one child.
                                    ' Otherwise a client is kept only if its Tag is one of the
                                    ' ids in the list, and kept clients are always expanded.
                                    If SqlHelper.IntegerListToCSV(g_Permissions.User.PreferredClients) = "0" Then
                                        treeClients.Nodes("node_Clients").Nodes.Add(newnode)
                                        If newnode.Nodes.Count > 1 Then newnode.Expand()
                                    ElseIf ("," & SqlHelper.IntegerListToCSV(g_Permissions.User.PreferredClients) & ",").Contains("," & CStr(node.Tag) & ",") Then
                                        treeClients.Nodes("node_Clients").Nodes.Add(newnode)
                                        newnode.Expand()
                                    End If


                                End If
                                newnode = Nothing
                                progress.Invoke(counter, maxbar)
                                counter += 1
                            Next

                            ' The root is expanded so the kept clients show without an extra
                            ' click.
                            treeClients.Nodes("node_Clients").Expand()

                            progress.Invoke(0, 0)
                            counter = 0
                            maxbar = 0
                        End If
                    End If
                    treeClients = Nothing
                Case "groups"

                    ' The groups tree is built like the clients tree, but every group is copied
                    ' without filtering and the copied nodes are left collapsed.
                    Dim treeGroups As TreeView = Nothing
                    If LibWrap.GetAsyncKeyState(Keys.ControlKey) < 0 Then navMain.Panel_Groups.Controls.Clear()
                    If navMain.Panel_Groups.Controls.Count = 0 Then
                        treeGroups = New TreeView
                        With treeGroups
                            .Name = "treeGroups"
                            .ImageList = Me.imgListNav
                            .ShowLines = False
                            .Dock = DockStyle.Fill

                        End With
                        navMain.Panel_Groups.Controls.Add(treeGroups)
                        treeGroups.ContextMenu = mnuTreeMain

                        AddTreeMainHandlers(treeGroups)

                        treeGroups.Nodes.Add("node_Groups", FormLocalizer.GetString("Global.Groups"), FormIcons_Enum.Department_Group, FormIcons_Enum.Department_Group)

                    ElseIf TypeOf (navMain.Panel_Groups.Controls(0)) Is TreeView Then
                        treeGroups = CType(navMain.Panel_Groups.Controls(0), TreeView)
                    End If
                    If treeGroups IsNot Nothing Then
                        If treeGroups.Nodes("node_Groups").Nodes.Count = 0 OrElse LibWrap.GetAsyncKeyState(Keys.ShiftKey) < 0 Then

                            treeGroups.Nodes("node_Groups").Nodes.Clear()
                            load.Show()
                            Dim maxbar As Integer = treeMain.Nodes("node_Groups").Nodes.Count
                            Dim counter As Integer = 0
                            progress.Invoke(counter, maxbar)

                            For Each node As TreeNode In treeMain.Nodes("node_Groups").Nodes
                                Dim newnode As TreeNode = CType(node.Clone, TreeNode)
                                If treeGroups IsNot Nothing AndAlso newnode IsNot Nothing Then
                                    treeGroups.Nodes("node_Groups").Nodes.Add(newnode)
                                End If
                                newnode = Nothing
                                progress.Invoke(counter, maxbar)
                                counter += 1
                            Next

                            progress.Invoke(0, 0)
                            counter = 0
                            maxbar = 0

                        End If
                    End If
                    treeGroups = Nothing
                Case "sensors"
                    Dim sensorPanel As ucSensorPanel = Nothing
                    If LibWrap.GetAsyncKeyState(Keys.ControlKey) < 0 Then navMain.Panel_Sensors.Controls.Clear()
                    If navMain.Panel_Sensors.Controls.Count = 0 Then
                        ' The panel stays disabled while the sensor panel is added and started, so
                        ' it takes no input during setup. The sensor panel reads the
                        ' "NavSensors.dat" name, and its gauge double-clicks go to
                        ' Gauge_DoubleClick.
                        navMain.Panel_Sensors.Padding = New Padding(2)

                        sensorPanel = New MireVia.ucSensorPanel("NavSensors.dat")

                        navMain.Panel_Sensors.Enabled = False
                        navMain.Panel_Sensors.Controls.Add(sensorPanel)
                        sensorPanel.Dock = DockStyle.Fill

                        sensorPanel.StartSensors()
                        AddHandler sensorPanel.GaugeDoubleClick, AddressOf Gauge_DoubleClick
                        navMain.Panel_Sensors.Enabled = True
                    ElseIf TypeOf (navMain.Panel_Sensors.Controls(0)) Is ucClientSummary Then
                        sensorPanel = CType(navMain.Panel_Sensors.Controls(0), ucSensorPanel)

                    End If
                    sensorPanel = Nothing
                Case "shortcuts"


                Case Else

            End Select
            ' This point is reached only when no branch threw; an exception jumps to the empty
            ' Catch and skips this disposal and the registry write.
            progress = Nothing
            load.Dispose()
            load = Nothing


            ' Records the last navigation button under the user's registry subkey; it is written
            ' only after the panel loaded without an exception.
            RegTech.CreateSubKey(User).SetValue("LastNavigationButtonClicked", e.ClickedItem.Name)
        Catch ex As Exception

        Finally
            ' Runs on every path, so the cursor and the button are restored even after a failed
            ' load.
            Me.Cursor = Cursors.Default
            e.ClickedItem.Enabled = True
        End Try
    End Sub


    ''' <summary>
    ''' Only LTGauge senders open a data view window; double-clicks from any other sender are
    ''' ignored.
    ''' </summary>
    Public Sub Gauge_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf (sender) Is LTGauge Then

            OpenWindow_DataView(CType(sender, LTGauge), e)
        End If

    End Sub
#End Region 'TreeView Navigation Buttons

#Region " TreeView "

    ''' <summary>
    ''' Wires treeMain's label-edit, selection, expand and collapse, drag-and-drop, key and mouse
    ''' handlers to a panel tree, so the copied trees respond through the same handlers as treeMain.
    ''' </summary>
    Private Sub AddTreeMainHandlers(ByRef tv As TreeView)

        AddHandler tv.AfterLabelEdit, AddressOf treeMain_AfterLabelEdit
        AddHandler tv.AfterSelect, AddressOf treeMain_AfterSelect
        AddHandler tv.BeforeCollapse, AddressOf treeMain_BeforeCollapse
        AddHandler tv.BeforeExpand, AddressOf treeMain_BeforeExpand
        AddHandler tv.BeforeLabelEdit, AddressOf treeMain_BeforeLabelEdit


        AddHandler tv.DragDrop, AddressOf treeMain_DragDrop
        AddHandler tv.DragEnter, AddressOf treeMain_DragEnter
        AddHandler tv.MouseDown, AddressOf treeMain_MouseDown
        AddHandler tv.DragOver, AddressOf treeMain_DragOver
        AddHandler tv.GiveFeedback, AddressOf treeMain_GiveFeedback
        AddHandler tv.ItemDrag, AddressOf treeMain_ItemDrag


        AddHandler tv.KeyPress, AddressOf treeMain_KeyPress
        AddHandler tv.KeyUp, AddressOf treeMain_KeyUp
        AddHandler tv.MouseDown, AddressOf treeMain_MouseDown
        AddHandler tv.MouseEnter, AddressOf treeMain_MouseEnter
        AddHandler tv.MouseUp, AddressOf treeMain_MouseUP

    End Sub


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Holding Shift calls refreshNodes(True, False); otherwise it is called with its default
    ''' arguments.
    ''' </summary>
    Private Sub btnFillNodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        If LibWrap.GetAsyncKeyState(Keys.ShiftKey) < 0 Then
            refreshNodes(True, False)
        Else
            refreshNodes()
        End If
    End Sub

    Private Sub boxAddress_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Darkens the group box while focus is inside it; sender must be a GroupBox, or DirectCast
        ' throws.
        Dim GroupBox As GroupBox = DirectCast(sender, GroupBox)
        GroupBox.BackColor = Color.DarkGray
    End Sub

    Private Sub boxAddress_Leave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Restores the gray background when focus leaves the group box.
        Dim GroupBox As GroupBox = DirectCast(sender, GroupBox)
        GroupBox.BackColor = Color.Gray
    End Sub

    ''' <summary>
    ''' Uses the same Shift rule as the fill-nodes button.
    ''' </summary>
    Private Sub menuView_RefreshClients_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewMenu_RefreshClients.Click
        If LibWrap.GetAsyncKeyState(Keys.ShiftKey) < 0 Then
            refreshNodes(True, False)
        Else
            refreshNodes()
        End If
    End Sub

    Private Sub menuMain_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenu_Exit.Click
        ' g_bExit is set before Close, so it is already true while the form's closing handlers
        ' run.
        g_bExit = True
        Me.Close()
    End Sub

    Private Sub pnlTaskBar_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles pnlTaskBar.ControlRemoved
        ' After a control is removed, the resize rule runs again so the task bar can shrink back.
        Me.pnlTaskBar_Resize(sender, e)
    End Sub

    Private Sub pnlTunnels_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles pnlTunnels.ControlRemoved
        Me.pnlTunnels_Resize(sender, e)
    End Sub

    Private Sub menuView_NavigationMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewMenu_NavigationMenu.Click
        ' Toggles the navigation panel and stores the new state in
        ' objConfig.Windows("Navigation_Visible").
        If pnlNav.Visible Then
            pnlNav.Hide()
            objConfig.Windows("Navigation_Visible") = False
        Else
            pnlNav.Show()
            objConfig.Windows("Navigation_Visible") = True
        End If
    End Sub

    Private Sub btnTreeClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTreeClose.Click
        ' Hides the panel without updating Navigation_Visible, unlike the View menu toggle.
        pnlNav.Hide()
    End Sub

    Private Sub menuTools_ShowIDs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMenu_ShowIDs.Click
        ' The check mark follows bShowIDs after toggleIDs runs; sender must be a MenuItem, or
        ' CType throws.
        toggleIDs()
        Dim showIDMenuItem As MenuItem = CType(sender, MenuItem)
        showIDMenuItem.Checked = bShowIDs
    End Sub

    Private Sub pnlTaskBar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlTaskBar.Resize

        Try
            Dim P_Toolbar As Panel = CType(sender, Panel)

            ' The bar grows when its display area is more than 5 pixels shorter than the panel.
            ' For example, a height of 25 with a display height of 18 gives 18 < 20, so the height
            ' becomes 42; otherwise it is set to 25. Errors are logged, not raised.
            If P_Toolbar.DisplayRectangle.Height < (P_Toolbar.Size.Height - 5) Then
                P_Toolbar.Height = 42
            Else
                P_Toolbar.Height = 25
            End If
        Catch ex As Exception

            g_Logger.LogEventHandler("None", ex)

        End Try
    End Sub

    Private Sub pnlTunnels_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlTunnels.Resize
        Try
            Dim P_Toolbar As Panel = CType(sender, Panel)

            ' The same rule as the task bar, toggling between 45 and 28 pixels.
            If P_Toolbar.DisplayRectangle.Height < (P_Toolbar.Size.Height - 5) Then
                P_Toolbar.Height = 45
            Else
                P_Toolbar.Height = 28
            End If
        Catch ex As Exception

            g_Logger.LogEventHandler("None", ex)
        End Try
    End Sub

    Private Sub mnuViewReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Opens the report viewer at the "Reports\Reports" path.
        Me.OpenWindow_ViewReports("Reports\Reports")
    End Sub

    ''' <summary>
    ''' Toggles the console window and creates it first if it is missing or disposed. If creation
    ''' still leaves no usable console, nothing else happens. The news feed, when open, is maximized
    ''' on both hide and show. On show, the console is brought forward first and the news feed after
    ''' it, so the news feed ends on top; SetCustomStyle runs on each show.
    ''' </summary>
    Private Sub menuView_Console_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewMenu_Console.Click

        Try

            If objFrmConsole Is Nothing OrElse objFrmConsole.IsDisposed Then
                OpenWindow_Console()
            End If
        Catch ex As Exception
        End Try
        If objFrmConsole Is Nothing OrElse objFrmConsole.IsDisposed Then Exit Sub
        If objFrmConsole.Visible Then
            objFrmConsole.Hide()
            If objFrmLTNewsFeed IsNot Nothing AndAlso Not objFrmLTNewsFeed.IsDisposed Then
                objFrmLTNewsFeed.WindowState = FormWindowState.Maximized
            End If
        Else
            objFrmConsole.Show()

            If objFrmLTNewsFeed IsNot Nothing AndAlso Not objFrmLTNewsFeed.IsDisposed Then
                objFrmLTNewsFeed.WindowState = FormWindowState.Maximized

                If objFrmConsole.Visible Then objFrmConsole.BringToFront()
                objFrmLTNewsFeed.BringToFront()
            End If
            objFrmConsole.SetCustomStyle()
        End If
    End Sub

    Private Sub menuView_NetworkMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewMenu_NetworkMap.Click
        ' Plots the whole network through modGoogleEarth.
        Call modGoogleEarth.PlotEntireNetwork()
    End Sub

    Private Sub barTools_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs)
        ' Matching is on the button text, including its leading space; "&&" is the escaped
        ' ampersand, so the text must match exactly for a case to fire.
        Select Case e.Button.Text
            Case " Alerts && Info"
                OpenWindow_Alerts(sender, e)
            Case " Monitors"
                OpenWindow_ViewAgentsList(sender, e)
            Case " Tech Center"
                OpenWindow_userdash()
            Case " Timesheet"
                OpenWindow_TimeSheet(sender, e)
            Case " Tickets"
                OpenWindow_Tickets(sender, e)
            Case " Refresh"
                ' The tip is shown before refreshing. Ctrl calls refreshNodes(True, True), Shift
                ' calls refreshNodes(True, False), and when both keys are held Ctrl wins because
                ' it is tested first.
                ShowTipToUser("TreeRefresh", My.Resources.tipTreeRefresh)
                If LibWrap.GetAsyncKeyState(Keys.ControlKey) < 0 Then
                    refreshNodes(True, True)
                ElseIf LibWrap.GetAsyncKeyState(Keys.ShiftKey) < 0 Then
                    refreshNodes(True, False)
                Else
                    refreshNodes()
                End If
            Case " Dash Board"
                OpenWindow_DashBoard(sender, e)
            Case " Search"
                OpenWindow_Search("")
        End Select
    End Sub

    Private Sub menuWindow_TileHorizontally_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WindowMenu_TileHorizontally.Click
        ' Arranges the MDI child windows of the main form.
        objFrmMain.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub menuWindow_TileVertically_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WindowMenu_TileVertically.Click
        objFrmMain.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub menuWindow_Cascade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WindowMenu_Cascade.Click
        objFrmMain.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub menuMain_LogOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenu_LogOff.Click
        ' The flags are set before Close, so the closing handlers see a log-off rather than an
        ' exit.
        g_bExit = False
        g_bLogOut = True
        Me.Close()
        ' A close answered No keeps the window, and a later Exit then exits.
        If Not Me.IsDisposed Then g_bLogOut = False
    End Sub

    Private Sub menuTools_Options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolsMenu_Options.Click
        OpenWindow_Options("TeCh Management\Options")
    End Sub

    Private Sub menuImport_SQLFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportMenu_SQLFile.Click
        ImportSQL()
        ' After the import, the nodes are refreshed with (True, True), the same call as Ctrl with
        ' Refresh.
        refreshNodes(True, True)
    End Sub

    ''' <summary>
    ''' The menu item and the toolbar button share this handler; the same pattern applies to
    ''' tickets, tech center and monitors below.
    ''' </summary>
    Private Sub menuView_Alerts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewMenu_Alerts.Click, btnAlerts.Click
        OpenWindow_Alerts(sender, e)
    End Sub

    Private Sub menuMain_Tickets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenu_Tickets.Click, btnTickets.Click
        OpenWindow_Tickets(sender, e)
    End Sub

    Private Sub menuMain_TechCenter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MainMenu_TechCenter.Click, btnTechCenter.Click
        OpenWindow_userdash()
    End Sub

    Private Sub menuView_MonitoringAgents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewMenu_MonitoringAgents.Click, btnMonitors.Click
        OpenWindow_ViewAgentsList(sender, e)
    End Sub

    Private Sub NavSplitter_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles NavSplitter.MouseEnter
        ' Highlights the splitter while the mouse is over it; the leave handler restores the
        ' control colour.
        CType(sender, Splitter).BackColor = SystemColors.Highlight
    End Sub

    Private Sub NavSplitter_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles NavSplitter.MouseLeave
        CType(sender, Splitter).BackColor = SystemColors.Control
    End Sub

    Private Sub mnuSubmitBug_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpMenu_SubmitBug.Click
        Try
            ' The bug-report address is read from the CCURLBugSubmit configuration key, with a
            ' built-in default; any failure to open it is ignored.
            objFrmMain.OpenWindow_Link(objConfig.Prop("CCURLBugSubmit", "http://support.vendor.example/bugreport"), Nothing, False)
        Catch ex As Exception

        End Try


    End Sub

#End Region 'TreeView

End Class
