' Rebuilds and refreshes the main form's tree view and the menus and buttons that depend on
' permissions. refreshNodes reloads the cache and configuration and sets control visibility from
' g_Permissions. It then runs each fill routine whose objCache Reload flag is set, clearing that
' flag once the routine returns. SuperRefresh, fullrefreshNodes and the parameterless refreshNodes
' call it with different flag combinations. FillStaticNodes lays out the fixed top-level nodes by
' position, and FillSearches relies on that layout: it fills the tenth top-level node with search
' folders and searches and publishes the search lists to objCache. Smaller helpers rename, select
' and flash single nodes, and a timer clears the tree's left-click gate.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Text
Imports Microsoft.Win32
Imports EvvaLinCommon

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works as a one-shot timer: the first tick clears the gate and disables the timer, so the
    ''' gate reopens once per enable of tmrTreeClick.
    ''' </summary>
    Private Sub tmrTreeClick_Tick(sender As Object, e As EventArgs) Handles tmrTreeClick.Tick
        'Purpose:   Timer control used to delay "LeftClick" event of mouse (for the treeview control). This delay prevents repeated triggering of the event.

        Try
            ' A tick can still be handled after the form is disposed, so the method leaves before
            ' touching the form's members.
            If Me.IsDisposed Then Exit Sub

            Me.TreeLeftClick = "" 'Clear Left click event/gate
            Me.tmrTreeClick.Enabled = False 'Once timer fires once, disable it.

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Delegates entirely to g_Timers.RefreshMenus, passing the shared objDB connection object.
    ''' </summary>
    Friend Sub dRefreshTimers()
        g_Timers.RefreshMenus(objDB)
    End Sub

    ''' <summary>
    ''' Function to change the text of a node.
    ''' </summary>
    ''' <param name="tn">The node to change.</param>
    ''' <param name="tx">The new text for the node.</param>
    Friend Sub ChangeNode(ByVal tn As TreeNode, ByVal tx As String)
        ' A Nothing node returns without change, and any error raised by setting Text is
        ' swallowed, so callers get no signal of failure.
        Try
            If tn IsNot Nothing Then tn.Text = tx Else Exit Sub
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Goes through the objFrmMain instance rather than Me, so it selects on whichever form
    ''' objFrmMain refers to.
    ''' </summary>
    Friend Sub SetNode(tn As TreeNode)
        objFrmMain.treeMain.SelectedNode = tn
    End Sub

    Dim flashInProgress As Boolean
    Friend Sub pFlashNode(ByVal tn As TreeNode)
        ' DoEvents below pumps messages, so a second flash request could arrive mid-flash. flashInProgress
        ' drops it instead of nesting. flashInProgress is reset after the Catch, and a Nothing tn throws at
        ' EnsureVisible and is only logged.
        If flashInProgress Then Exit Sub
        Try
            flashInProgress = True
            tn.EnsureVisible()
            ' The original colours and text are captured once before the loop, so every cycle
            ' restores the same values and the arrow suffix does not pile up.
            Dim objBG As Color = tn.BackColor, objFG As Color = tn.ForeColor
            Dim sTemp As String = tn.Text
            ' Three on/off cycles at 75 ms per half keep the UI thread busy for about 450 ms, plus
            ' the time spent in message pumping.
            For i As Integer = 1 To 3
                tn.BackColor = Color.MediumBlue
                tn.ForeColor = Color.White
                tn.Text = sTemp + "       <--"
                ' DoEvents lets the node repaint in its highlight state before Sleep blocks the
                ' thread; without it the change would not be drawn until the method returned.
                Application.DoEvents()
                Threading.Thread.Sleep(75)
                tn.BackColor = objBG
                tn.ForeColor = objFG
                tn.Text = sTemp
                Application.DoEvents()
                Threading.Thread.Sleep(75)
            Next
        Catch ex As Exception
            g_Logger.LogEventHandler("pFlashNode", ex)
        End Try
        flashInProgress = False
    End Sub

    ''' <summary>
    ''' Discards objCache.CurrentCacheDates and SavedNodes before the refresh, so ReloadCache runs
    ''' without them, then refreshes with both FullRefresh and CacheUpdate set.
    ''' </summary>
    Friend Sub SuperRefresh()
        objCache.CurrentCacheDates = Nothing
        objCache.SavedNodes.Clear()
        refreshNodes(True, True)
    End Sub

    ''' <summary>
    ''' The lightest refresh: both flags are False, so when clients need no reload the client nodes
    ''' are still updated in place further down.
    ''' </summary>
    Friend Sub refreshNodes()
        refreshNodes(False)
    End Sub

    ''' <summary>
    ''' Same flags as SuperRefresh, but objCache's dates and saved nodes are kept.
    ''' </summary>
    Friend Sub fullrefreshNodes()
        refreshNodes(True, True)
    End Sub

    ''' <summary>
    ''' The Refreshing flag makes this non-reentrant. Each section below checks one objCache Reload
    ''' flag after ReloadCache and clears it after filling, so a section runs again only when its
    ''' flag is set again.
    ''' </summary>
    Friend Sub refreshNodes(ByVal FullRefresh As Boolean, Optional ByVal CacheUpdate As Boolean = False)
        'Purpose: Refresh the client tree

        Try
            ' The cursor change sits in its own Try so a failure here cannot stop the refresh.
            Me.Cursor = Cursors.AppStarting
        Catch : End Try
        Try
            ' Returning here skips the reset at the end, so the refresh already running keeps
            ' ownership of the Refreshing flag.
            If Me.Refreshing Then Exit Sub

            Me.Refreshing = True
            Dim sCurSelectNode As String = ""

            ' Clearing the selection first keeps selection handlers from acting on nodes that may
            ' be rebuilt below.
            Me.treeMain.SelectedNode = Nothing
            ' A cache update always counts as a full refresh; this matters for the client branch,
            ' which only does an in-place update when neither flag is set.
            If CacheUpdate Then FullRefresh = True
            ' Saves which nodes are expanded before any branch is rebuilt; they are restored near
            ' the end only when bRefresh is True.
            objConfig.setExpandedNodes(treeMain)
            If Me.treeMain.TopNode IsNot Nothing Then sCurSelectNode = Me.treeMain.TopNode.FullPath

            ' The SQL debug window opens only when the user has debug access and the SQLDebug
            ' window setting is on. It is created once, while SQLDBWin is Nothing.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.rDebug) Then
                If objConfig.Windows("SQLDebug") Then
                    If SQLDBWin Is Nothing Then
                        SQLDBWin = New frmSQLDebug
                        SQLDBWin.Show()
                    End If
                End If
            End If

            ' Status goes to the loading form while it exists, for example during startup, and to
            ' the main form's status otherwise; every step below follows this pattern.
            If objFrmLoading IsNot Nothing Then
                objFrmLoading.SetStatus("Refreshing Cache")
            Else
                setStatus("Refreshing Cache")
            End If
            objCache.ReloadCache(objDB)


            If objFrmLoading IsNot Nothing Then
                objFrmLoading.SetStatus("Loading Configuration")
            Else
                setStatus("Loading Configuration")
            End If


            objConfig.LoadConfig(objDB, True) 'Comes BEFORE refreshTimers()

            If objFrmLoading IsNot Nothing Then
                objFrmLoading.SetStatus("Refreshing Timers")
            Else
                setStatus("Refreshing Timers")
            End If

            Dim bShowTheseItems As Boolean = False
            ' Menu and button visibility is recalculated on every refresh, so permission changes
            ' loaded by ReloadCache and LoadConfig take effect here.
            MainMenu_Messages.Visible = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Messages)


            bShowTheseItems = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EvvaLinAdmin)

            btnPatchManager.Visible = bShowTheseItems
            MainMenu_PatchManager.Visible = bShowTheseItems
            MainMenu_ProbeTemplates.Visible = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.rCDPTemplates)

            ' Timers, the ticket wizard and the timers menu need all three permissions;
            ' refreshTimers runs only in that case, after LoadConfig as the earlier note requires.
            bShowTheseItems = (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.rTimers) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TicketAccess) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TimeAccess))


            If bShowTheseItems Then
                refreshTimers()
            End If
            MainMenu_TicketWizard.Visible = bShowTheseItems
            TimersMenu.Visible = bShowTheseItems
            ' The timesheet menu also shows for a user with only Invoices access, even when the
            ' timer permissions are missing.
            MainMenu_Timesheet.Visible = bShowTheseItems OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Invoices)

            bShowTheseItems = (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TicketAccess))

            ' Tech Center needs both ticket and time access, while the ticket menu and button need
            ' ticket access alone.
            MainMenu_TechCenter.Visible = bShowTheseItems AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TimeAccess)

            MainMenu_Tickets.Visible = bShowTheseItems
            btnTickets.Visible = bShowTheseItems

            bShowTheseItems = (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TicketAccess) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.PurchaseAccess))

            MainMenu_PartsOrder.Visible = bShowTheseItems
            MainMenu_Quotes.Visible = bShowTheseItems

            ' The dashboard shows if any one of the five listed permissions is granted.
            bShowTheseItems = (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Invoices) OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditPermissions) OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.PreventPropagate) OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Billing) OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.rDashboard))

            Me.btnDashboard.Visible = bShowTheseItems
            Me.MainMenu_Dashboard.Visible = bShowTheseItems

            Dim bRefresh As Boolean = False

            ' bRefresh records whether any branch is about to be rebuilt, which decides at the end
            ' whether expanded nodes are restored.
            If (objCache.ReloadCCommands OrElse objCache.ReloadCMenus OrElse objCache.ReloadHuds OrElse objCache.ReloadApps OrElse objCache.ReloadUsers OrElse objCache.ReloadSchedule OrElse objCache.ReloadTemplate OrElse objCache.ReloadDataviews OrElse objCache.ReloadReport OrElse objCache.ReloadLinks OrElse objCache.ReloadScripts OrElse objCache.ReloadSearches OrElse objCache.ReloadCLC OrElse objCache.ReloadGroups) Then
                bRefresh = True
            End If

            If objCache.ReloadCCommands Then
                If objFrmLoading IsNot Nothing Then
                    objFrmLoading.SetStatus("Filling Custom Commands")
                Else
                    setStatus("Filling Custom Commands")
                End If
                fillCCommands(objDB)
                objCache.ReloadCCommands = False

            End If
            If objCache.ReloadCMenus Then
                If objFrmLoading IsNot Nothing Then
                    objFrmLoading.SetStatus("Filling Custom Menus")
                Else
                    setStatus("Filling Custom Menus")
                End If
                objCache.ReloadCMenus = False
            End If
            If objCache.ReloadHuds Then
                If objFrmLoading IsNot Nothing Then
                    objFrmLoading.SetStatus("Filling Heads Up Display")
                Else
                    setStatus("Filling Heads Up Display")
                End If
                fillHUDS(objDB)
                objCache.ReloadHuds = False
            End If
            If objCache.ReloadApps Then
                If objFrmLoading IsNot Nothing Then
                    objFrmLoading.SetStatus("Filling Tools and Tweaks")
                Else
                    setStatus("Filling Tools and Tweaks")
                End If
                fillAppsNodes(objDB)
                objCache.ReloadApps = False
            End If
            If objCache.ReloadUsers Then
                If objFrmLoading IsNot Nothing Then
                    objFrmLoading.SetStatus("Filling Users")
                Else
                    setStatus("Filling Users")
                End If
                fillUserNodes(objDB)
                objCache.ReloadUsers = False
            End If
            If objCache.ReloadSchedule Then
                If objFrmLoading IsNot Nothing Then
                    objFrmLoading.SetStatus("Filling Schedules")
                Else
                    setStatus("Filling Schedules")
                End If
                fillScheduleNodes(objDB)
                objCache.ReloadSchedule = False
            End If
            If objCache.ReloadTemplate Then
                If objFrmLoading IsNot Nothing Then
                    objFrmLoading.SetStatus("Filling Templates")
                Else
                    setStatus("Filling Templates")
                End If
                fillTemplateNodes(objDB)
                objCache.ReloadTemplate = False
            End If
            If objCache.ReloadDataviews Then
                If objFrmLoading IsNot Nothing Then
                    objFrmLoading.SetStatus("Filling Dataviews")
                Else
                    setStatus("Filling Dataviews")
                End If
                FillDataviewNodes(objDB)
                objCache.ReloadDataviews = False
            End If
            If objCache.ReloadReport Then
                If objFrmLoading IsNot Nothing Then
                    objFrmLoading.SetStatus("Filling Reports")
                Else
                    setStatus("Filling Reports")
                End If
                fillReportNodes(objDB)
                objCache.ReloadReport = False
            End If
            If objCache.ReloadLinks Then
                If objFrmLoading IsNot Nothing Then
                    objFrmLoading.SetStatus("Filling Hyperlinks")
                Else
                    setStatus("Filling Hyperlinks")
                End If
                fillLinkNodes(objDB)
                objCache.ReloadLinks = False
            End If

            If objCache.ReloadScripts Then
                If objFrmLoading IsNot Nothing Then
                    objFrmLoading.SetStatus("Filling Scripts")
                Else
                    setStatus("Filling Scripts")
                End If
                FillScripts()
                objCache.ReloadScripts = False
            End If
            If objCache.ReloadSearches Then
                If objFrmLoading IsNot Nothing Then
                    objFrmLoading.SetStatus("Filling Searches")
                Else
                    setStatus("Filling Searches")
                End If
                FillSearches()
                objCache.ReloadSearches = False
            End If
            If objCache.ReloadCLC Then
                If objFrmLoading IsNot Nothing Then
                    objFrmLoading.SetStatus("Filling Clients")
                Else
                    setStatus("Filling Clients")
                End If
                ' The computer count is taken from the permission manager before the client branch
                ' is refilled and then updated.
                m_ComputerCount = g_Permissions.ComputerIDList.Count
                FillClientNode(objDB)
                UpdateClientNodes(objDB)
                objCache.ReloadCLC = False
            ElseIf Not CacheUpdate AndAlso Not FullRefresh And Not CacheUpdate Then
                If Not bRefresh Then bRefresh = True
                UpdateClientNodes(objDB)

            End If
            If objCache.ReloadGroups Then
                If objFrmLoading IsNot Nothing Then
                    objFrmLoading.SetStatus("Filling Groups")
                Else
                    setStatus("Filling Groups")
                End If
                FillGroups()
                objCache.ReloadGroups = False
            End If
            If objFrmLoading IsNot Nothing Then
                objFrmLoading.SetStatus("Finishing Refresh")
            Else
                setStatus("Finishing Refresh")
            End If


            ' Expansion state saved at the start is reapplied only when something was refilled or
            ' updated; otherwise the tree was left untouched.
            If bRefresh Then
                objConfig.getExpandedNodes(treeMain)
            End If

            SetWorkingSet(25000000, 300000)
            setStatus()
        Catch ex As Exception
            ' Any failure in the steps above is logged, and the remaining sections are skipped for
            ' this call; their Reload flags stay set for the next refresh.
            g_Logger.LogEventHandler("refreshNodes", ex)
        End Try

        ' Placed after the Catch so an exception still releases the re-entry guard.
        Me.Refreshing = False
        Try
            Me.Cursor = Cursors.Default

        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Top-level nodes are reached elsewhere by position, so the order of the Add calls here fixes
    ''' the indexes: 0 root, 1 Operations, 2 Admin, 3 Scripts, 4 Contacts, 5 Clients, 6 Groups, 7
    ''' Alerts, 8 Scheduled Scripts, 9 Searches.
    ''' </summary>
    Private Sub FillStaticNodes()
        ' Clear All the nodes.
        treeMain.Nodes.Clear()

        ' Add the root node.
        treeMain.Nodes.Add(New TreeNode(objConfig.Branding(2), 0, 0))

        ' Then add Options.
        treeMain.Nodes(0).Nodes.Add("node_Help", FormLocalizer.GetString("Global.Help"), 1, 1)
        ' The two-argument-plus-images Add overload sets a key as well as text, so node_Help and
        ' node_Options can be found by key as well as by index.
        treeMain.Nodes(0).Nodes.Add("node_Options", FormLocalizer.GetString("Global.Options"), 4, 4)


        'Operations
        treeMain.Nodes.Add("node_Operations", FormLocalizer.GetString("Global.Operations"), 103, 103)
        ' Nodes(1) is the Operations node added just above; these children get no key, so they can
        ' only be reached by position or text.
        treeMain.Nodes(1).Nodes.Add(New TreeNode(FormLocalizer.GetString("Global.Search"), 109, 109))
        treeMain.Nodes(1).Nodes.Add(New TreeNode(FormLocalizer.GetString("Global.Alerts"), 26, 26))
        treeMain.Nodes(1).Nodes.Add(New TreeNode(FormLocalizer.GetString("Global.Dashboard"), 8, 8))
        treeMain.Nodes(1).Nodes.Add(New TreeNode(FormLocalizer.GetString("Global.TechCenter"), 9, 9))
        treeMain.Nodes(1).Nodes.Add(New TreeNode(FormLocalizer.GetString("Global.QuoteRequests"), 102, 102))
        treeMain.Nodes(1).Nodes.Add(New TreeNode(FormLocalizer.GetString("Global.PartsOnOrder"), 11, 11))
        treeMain.Nodes(1).Nodes.Add(New TreeNode(FormLocalizer.GetString("Global.Timesheet"), 13, 13))

        treeMain.Nodes(1).Nodes.Add(New TreeNode(FormLocalizer.GetString("Global.Tickets"), 12, 12))

        treeMain.Nodes(1).Nodes.Add(New TreeNode(FormLocalizer.GetString("Global.ScheduledScripts"), 34, 34))

        treeMain.Nodes(1).Nodes.Add("node_Dataviews", FormLocalizer.GetString("Global.Dataviews"), 105, 105)
        treeMain.Nodes(1).Nodes.Add(New TreeNode(FormLocalizer.GetString("Global.Links"), 2, 2))

        treeMain.Nodes(1).Nodes.Add(New TreeNode(FormLocalizer.GetString("Global.RouterList"), 5, 5))

        'Admin
        treeMain.Nodes.Add("node_Admin", FormLocalizer.GetString("Global.Admin"), 14, 14)
        treeMain.Nodes(2).Nodes.Add("node_Users", FormLocalizer.GetString("Global.Users"), 94, 94)
        ' Nodes(2).Nodes(0) is the Users node added on the previous line, because it is the first
        ' child of Admin.
        treeMain.Nodes(2).Nodes(0).Tag = 0
        treeMain.Nodes(2).Nodes.Add("node_Tools", FormLocalizer.GetString("Global.ToolsAndTweaks"), 16, 16)
        treeMain.Nodes(2).Nodes.Add("node_Schedules", FormLocalizer.GetString("Global.Schedules"), 18, 18)
        treeMain.Nodes(2).Nodes.Add("node_Reports", FormLocalizer.GetString("Global.Reports"), 98, 98)

        treeMain.Nodes(2).Nodes.Add("node_CCommands", FormLocalizer.GetString("Global.CustomCommands"), 21, 21)

        treeMain.Nodes(2).Nodes.Add("node_Templates", FormLocalizer.GetString("Global.Templates"), 24, 24)

        ' The Tag values set here and on Contacts are stored as given for handlers elsewhere to
        ' read.
        treeMain.Nodes.Add("node_Scripts", FormLocalizer.GetString("Global.Scripts"), 96, 96).Tag = 161

        treeMain.Nodes.Add("node_Contacts", FormLocalizer.GetString("Global.Contacts"), 27, 27).Tag = 71
        treeMain.Nodes.Add("node_Clients", FormLocalizer.GetString("Global.Clients"), 29, 29)
        treeMain.Nodes.Add("node_Groups", FormLocalizer.GetString("Global.Groups"), 37, 37)

        treeMain.Nodes.Add("node_Alerts", FormLocalizer.GetString("Global.Alerts"), 26, 26)
        treeMain.Nodes.Add("node_SScripts", FormLocalizer.GetString("Global.ScheduledScripts"), 34, 34)
        treeMain.Nodes.Add("node_Searches", FormLocalizer.GetString("Global.Searches"), 99, 99)
        ' Index 9 is the Searches node added just above; FillSearches depends on it staying in
        ' tenth place.
        treeMain.Nodes(9).Tag = 0

    End Sub

    ''' <summary>
    ''' Rebuilds the Searches branch from the SearchFolders table and objCache.RSSearches, and fills
    ''' the per-type search lists and the Searches map in objCache. Each row is wrapped in its own
    ''' Try, so one bad row is logged and skipped without stopping the rest.
    ''' </summary>
    Private Sub FillSearches()
        Try
            Dim alSearchItems As New ArrayList
            Dim alSearchNetworkItems As New ArrayList
            Dim alSearchContactItems As New ArrayList
            Dim alSearchMobileItems As New ArrayList
            ' The cache map and the branch are emptied first, so a repeated call replaces their
            ' contents rather than adding to them.
            objCache.Searches.Clear()
            treeMain.Nodes(9).ImageIndex = 99
            treeMain.Nodes(9).SelectedImageIndex = 99
            treeMain.Nodes(9).Nodes.Clear()
            Dim bLT_SearchModifier_Mobile_ENABLED As Boolean = Convert.ToBoolean(objConfig.Prop("LT_MOBILE_SEARCHES_ENABLED", "true"))
            Dim alFolderNodes As New ArrayList
            Dim htFolderNodes As New Hashtable

            ' Folder nodes are built first and indexed by integer FolderID, so searches can be
            ' placed under their folder in the loop below.
            Using ds As DataSet = objDB.ExecuteDataTable("select FolderID, Name from SearchFolders order by Name;")
                If ds IsNot Nothing AndAlso ds.Tables(0).Rows.Count > 0 Then
                    For Each row As DataRow In ds.Tables(0).Rows
                        Try
                            Dim tn As New TreeNode(row("Name").ToString)
                            With tn
                                .Tag = row("FolderID").ToString
                                .ImageIndex = 100
                                .SelectedImageIndex = 100
                            End With
                            alFolderNodes.Add(tn)

                            ' A FolderID that appears twice throws here and is logged. The node
                            ' was already added to alFolderNodes, so it still appears in the tree,
                            ' but searches cannot be filed under it.
                            htFolderNodes.Add(CInt(row("FolderID")), tn)

                        Catch ex As Exception
                            g_Logger.LogEventHandler("FillSearches.FolderNodes", ex)
                        End Try
                    Next

                End If
            End Using

            If objCache.RSSearches IsNot Nothing AndAlso objCache.RSSearches.Tables(0).Rows.Count > 0 Then
                For Each rw As DataRow In objCache.RSSearches.Tables(0).Rows
                    Try
                        Dim sFolder As String = ""
                        Dim tn As TreeNode
                        ' A search whose FolderID matches no folder is placed directly under the
                        ' Searches node and gets an empty folder prefix.
                        If htFolderNodes.ContainsKey(CInt(rw("FolderID"))) Then
                            tn = htFolderNodes.Item(CInt(rw("FolderID")))
                            sFolder = tn.Text & "\"
                        Else
                            tn = treeMain.Nodes(9)
                        End If
                        Dim sText As String
                        ' With IDs shown, the SensID is appended to the node text; for example,
                        ' name Disk and SensID 12 give "Disk (12)". The list entries below always
                        ' use the bare name.
                        If Me.bShowIDs Then
                            sText = rw("Name").ToString & " (" & rw("SensID").ToString & ")"
                        Else
                            sText = rw("Name").ToString
                        End If
                        Dim n As New TreeNode(sText)


                        With n
                            .Tag = rw("SensID").ToString
                            ' Only query types 20, 21, 4 and 22 produce a node and a list entry.
                            ' Rows of any other type still reach the objCache.Searches entry after
                            ' the Select.
                            Select Case CInt(rw("queryType"))
                                Case 20
                                    .ImageIndex = 192
                                    .SelectedImageIndex = 192
                                    ' List entries hold the folder path and name, a null
                                    ' character, then the SensID. For example, folder Servers,
                                    ' name Disk and SensID 12 give "Servers\Disk", vbNullChar,
                                    ' "12".
                                    alSearchNetworkItems.Add(sFolder & rw("Name").ToString & vbNullChar & rw("SensID").ToString)
                                    tn.Nodes.Add(n)
                                Case 21
                                    .ImageIndex = 193
                                    .SelectedImageIndex = 193
                                    alSearchContactItems.Add(sFolder & rw("Name").ToString & vbNullChar & rw("SensID").ToString)
                                    tn.Nodes.Add(n)
                                Case 4
                                    .ImageIndex = 191
                                    .SelectedImageIndex = 191
                                    alSearchItems.Add(sFolder & rw("Name").ToString & vbNullChar & rw("SensID").ToString)
                                    tn.Nodes.Add(n)
                                Case 22
                                    .ImageIndex = 195
                                    .SelectedImageIndex = 195
                                    ' Mobile searches always enter the mobile list; only the tree
                                    ' node depends on the LT_MOBILE_SEARCHES_ENABLED property,
                                    ' which defaults to "true".
                                    alSearchMobileItems.Add(sFolder & rw("Name").ToString & vbNullChar & rw("SensID").ToString)
                                    If Convert.ToBoolean(objConfig.Prop("LT_MOBILE_SEARCHES_ENABLED", "true")) Then
                                        tn.Nodes.Add(n)
                                    End If
                            End Select
                        End With
                        ' Keyed by the integer SensID, with a value built from the folder prefix
                        ' and the search name.
                        objCache.Searches.Add(CInt(rw("SensID")), sFolder & "\" & rw("Name").ToString)
                    Catch ex As Exception
                        g_Logger.LogEventHandler("FillSearches.SearchNodes", ex)
                    End Try
                Next
            End If

            ' Folder nodes are appended after any searches already placed directly under the
            ' Searches node, so those searches come first; folders with no searches still appear.
            ' With no folders the array is empty and nothing is added.
            Dim tnc(alFolderNodes.Count - 1) As TreeNode
            alFolderNodes.CopyTo(tnc)
            treeMain.Nodes(9).Nodes.AddRange(tnc)

            ' The four lists replace the cache's previous lists as whole objects.
            objCache.SearchList = alSearchItems
            objCache.SearchListNetDevices = alSearchNetworkItems
            objCache.SearchListContacts = alSearchContactItems
            objCache.SearchListMobileDevices = alSearchMobileItems
        Catch ex As Exception
            g_Logger.LogEventHandler("FillSearches", ex)
        End Try
    End Sub

End Class
