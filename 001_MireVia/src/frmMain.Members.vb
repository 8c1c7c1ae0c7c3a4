
''' <summary>
''' Members of the main window that its tree, menu and start-up pieces call: image indexes of
''' the navigation tree, the Groups/Scripts/Bookmarks tree actions, and start-up helpers.
''' </summary>
Partial Class frmMain

    ''' <summary>
    ''' Tags of the folders the navigation tree adds under a location.
    ''' </summary>
    Friend Enum NavIn
        Bookmarks = 1
        Network = 2
        RetiredAssets = 3
    End Enum

    ''' <summary>
    ''' Tags of the dataview leaves the navigation tree adds under a computer.
    ''' </summary>
    Friend Enum Nav
        NewAlerts = 1
        OpenAlerts = 2
        StalledAlerts = 3
        FinishedAlerts = 4
        AllAlerts = 5
        ComputerProcesses = 6
        ComputerServices = 7
        ComputerSoftware = 8
        ComputerHotfixes = 9
        ComputerApplicationEventLog = 10
        ComputerSystemEventLog = 11
        ComputerSecurityEventLog = 12
        ComputerSyslog = 13
        ComputerWindowsUpdateLog = 14
        HardDisks = 15
        ComputerPrinters = 16
        StartupItems = 17
        HardwareChanges = 18
        ComputerTasks = 19
        ComputerMonitors = 20
        ComputerScriptsRunning = 21
        ComputerScriptsQueue = 22
        ComputerScriptLogs = 23
        ComputerScriptsScheduled = 24
        ComputerCommands = 25
    End Enum

    ''' <summary>
    ''' Image indexes (of the tree's image list, see LTImgIndex) used by the navigation tree.
    ''' </summary>
    Friend Enum NavImage
        Ticket = LTImgIndex.Alerts
        History = LTImgIndex.ComputerHistory
        Rate = LTImgIndex.ScheduledScripts
        Log = LTImgIndex.Monitors
        Monitor = LTImgIndex.Network
        RetiredComputers = LTImgIndex.RetiredAssets
        Toolbox = LTImgIndex.Bookmarks
        NetworkUnknown = LTImgIndex.UnknownDevice
        Dataview = LTImgIndex.DataViews
        dataviewFolder = LTImgIndex.DataViewsFolder
        dataviewLog = LTImgIndex.DataViewItem1
        dataviewNew = LTImgIndex.DataViewItem2
    End Enum

    ''' <summary>
    ''' Image indexes of the root nodes of the split trees (Clients, Groups, Operations).
    ''' </summary>
    Friend Enum FormIcons_Enum
        Client_Group = LTImgIndex.ClientsRoot
        Department_Group = LTImgIndex.Groups
        Operations = LTImgIndex.Operations
        Data_View = LTImgIndex.DataViews
    End Enum

    ''' <summary>
    ''' Audit action numbers the main window writes.
    ''' </summary>
    Friend Enum gObjectType
        ' Client permissions set or cleared (the same number the Clients command audits with).
        Action = 98
    End Enum

    ' Image indexes of computer nodes (online/offline/server/tray/master variants, Linux, Mac).
    Private Shared ReadOnly ComputerNodeImages As Integer() = {49, 50, 51, 52, 53, 54, 55, 56, 57, 58, 59, 60, 80, 81, 83}

    ''' <summary>
    ''' Builds the custom command and heads-up display menus at start-up.
    ''' </summary>
    Private Sub buildMenus()
        fillCCommands(objDB)
        objCache.ReloadCCommands = False
        fillHUDS(objDB)
        objCache.ReloadHuds = False
    End Sub

    ''' <summary>
    ''' Loads the shared hyperlinks into the cache when it holds none yet, so the Links menu and
    ''' tree folder fill on the first refresh.
    ''' </summary>
    Private Sub LinkStartup(ByVal objDB As db)
        If objCache.RSLinks Is Nothing OrElse objCache.RSLinks.Tables.Count = 0 Then
            objCache.RSLinks = objDB.ExecuteDataTable("select LinkID,Name,URL,Category from Links order by Category,Name")
        End If
        objCache.ReloadLinks = True
    End Sub

    ''' <summary>
    ''' Stops every tunnel the console still has open (on closing the main window).
    ''' </summary>
    Private Sub CleanupTunnels()
        If modTunnels.Tunnels Is Nothing Then Return
        For Each aTunnel As frmTunnel In New ArrayList(modTunnels.Tunnels.Values)
            Try
                aTunnel.StopTunnel()
                aTunnel.Close()
            Catch ex As Exception
                LogEvent("Error closing tunnel - " & ex.Message)
            End Try
        Next
        modTunnels.Tunnels.Clear()
        If modTunnels.ComputerTunnels IsNot Nothing Then modTunnels.ComputerTunnels.Clear()
    End Sub

    ''' <summary>
    ''' True when the computer's Flags column has the given flag set.
    ''' </summary>
    Private Function getFlag(ByVal computerId As Integer, ByVal flag As modEnums.Flags, ByVal objDB As db) As Boolean
        Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT Flags FROM computers WHERE ComputerID=@cid"}
        query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@cid", computerId.ToString()))
        Dim value As String = objDB.ParameterizedScalar(query, "0")
        Dim flags As Integer
        If Not Integer.TryParse(value, flags) Then Return False
        Return (flags And CInt(flag)) = CInt(flag)
    End Function


    ''' <summary>
    ''' Opens the link (sender is its address) in the default browser.
    ''' </summary>
    Public Sub LAUNCHBROWSER(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim url As String = Convert.ToString(sender)
            If String.IsNullOrEmpty(url) Then Return
            Process.Start(New ProcessStartInfo(url) With {.UseShellExecute = True})
        Catch ex As Exception
            LogEvent("Error at 'frmMain -> LAUNCHBROWSER'.  Message: " & ex.Message)
        End Try
    End Sub

#Region " Groups tree "

    ''' <summary>
    ''' True for a computer node of the Groups tree (numeric tag and a computer image).
    ''' </summary>
    Private Function IsRemoteAgentNode(ByVal node As TreeNode) As Boolean
        If node Is Nothing OrElse node.Tag Is Nothing OrElse Not IsNumeric(node.Tag) Then Return False
        Return Array.IndexOf(ComputerNodeImages, node.ImageIndex) >= 0
    End Function

    ''' <summary>
    ''' Context-menu handler: removes the selected tree node from its group.
    ''' </summary>
    Private Sub RemoveFromGroup(ByVal sender As Object, ByVal e As System.EventArgs)
        If treeMain.SelectedNode IsNot Nothing Then RemoveFromGroup(treeMain.SelectedNode)
    End Sub

    ''' <summary>
    ''' Removes the computer, contact or network device of node from the group of its parent node
    ''' and takes the node out of the tree.
    ''' </summary>
    Private Sub RemoveFromGroup(ByVal n As TreeNode)
        Try
            If n Is Nothing OrElse n.Parent Is Nothing OrElse n.Tag Is Nothing OrElse n.Parent.Tag Is Nothing Then Return
            If Not IsNumeric(n.Tag) OrElse Not IsNumeric(n.Parent.Tag) Then Return
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.canRemoveComputersAndContacts) Then
                ExclamationMessage(FormLocalizer.GetString("Global.AccessDenied"))
                Return
            End If
            If ConfirmMessage("Remove " & n.Text & " from group " & n.Parent.Text & "?") <> DialogResult.Yes Then Return
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@gid", CInt(n.Parent.Tag).ToString()))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@id", CInt(n.Tag).ToString()))
            Select Case n.ImageIndex
                Case LTImgIndex.Contacts, LTImgIndex.ContactCard
                    query.Query = "DELETE FROM subgroupscontacts WHERE groupID=@gid AND contactID=@id"
                Case LTImgIndex.NetDevice, LTImgIndex.UnknownDevice, LTImgIndex.Printer, LTImgIndex.PrinterOffline
                    query.Query = "DELETE FROM subgroupsnetworkdevices WHERE groupID=@gid AND deviceID=@id"
                Case Else
                    query.Query = "DELETE FROM subgroups WHERE GroupID=@gid AND ComputerID=@id; DELETE FROM subgroupwchildren WHERE GroupID=@gid AND ComputerID=@id"
            End Select
            If objDB.ParameterizedNonQuery(query) Then
                g_Audit.AuditAction("Removed " & n.Text & " from group " & n.Parent.Text, 17, CInt(n.Parent.Tag), objDB)
                n.Remove()
            End If
        Catch ex As Exception
            g_Logger.LogEventHandler("RemoveFromGroup", ex)
        End Try
    End Sub

#End Region

#Region " Bookmarks "

    ''' <summary>
    ''' Fills a location's Bookmarks folder (its parent's tag is the location id) with the
    ''' location's bookmarks; each node's tag is the BookmarkId.
    ''' </summary>
    Private Sub ReloadBookmarksTreeNode(ByVal node As TreeNode)
        Try
            If node Is Nothing OrElse node.Parent Is Nothing OrElse node.Parent.Tag Is Nothing Then Return
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT BookmarkId, BookmarkName FROM locationbookmarks WHERE LocationID=@lid ORDER BY BookmarkName"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@lid", CInt(node.Parent.Tag).ToString()))
            Dim ds As DataSet = objDB.ParameterizedQuery(query)
            node.Nodes.Clear()
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return
            For Each row As DataRow In ds.Tables(0).Rows
                Dim text As String = row("BookmarkName").ToString()
                If bShowIDs Then text &= " (" & row("BookmarkId").ToString() & ")"
                Dim child As New TreeNode(text, NavImage.Toolbox, NavImage.Toolbox)
                child.Tag = CInt(row("BookmarkId"))
                node.Nodes.Add(child)
            Next
        Catch ex As Exception
            g_Logger.LogEventHandler("ReloadBookmarksTreeNode", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs a bookmark's action. Type 1 (BookmarkData "DeviceID|InterfaceIndex", added from a
    ''' device's interface graph) opens that network device on its Ports tab.
    ''' </summary>
    Friend Sub ExecuteActionForBookmark(ByVal bookmarkId As Integer, ByVal objDB As db)
        Try
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "SELECT BookmarkData FROM locationbookmarks WHERE BookmarkId=@bid AND BookmarkType=1"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@bid", bookmarkId.ToString()))
            Dim data As String = objDB.ParameterizedScalar(query, "")
            Dim parts As String() = data.Split("|"c)
            Dim deviceId As Integer
            If parts.Length < 1 OrElse Not Integer.TryParse(parts(0), deviceId) OrElse deviceId < 1 Then Return
            ShowWindow("NetworkDevice\" & deviceId, Function() New frmNetDevice(deviceId, 0, frmNetDevice.NetworkDeviceTabPages.Ports), WindowSetting("Computers"), deviceId)
        Catch ex As Exception
            g_Logger.LogEventHandler("ExecuteActionForBookmark", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The bookmark a Bookmarks context menu was built for; its handlers open, rename or delete it.
    ''' </summary>
    Friend Class BookMarkDetails
        Friend currentSN As TreeNode
        Friend bookmarkName As String = ""

        Private ReadOnly Property BookmarkId As Integer
            Get
                Dim id As Integer = 0
                If currentSN IsNot Nothing AndAlso currentSN.Tag IsNot Nothing Then Integer.TryParse(currentSN.Tag.ToString(), id)
                Return id
            End Get
        End Property

        Friend Sub OpenGraph(ByVal sender As Object, ByVal e As EventArgs)
            If BookmarkId > 0 Then objFrmMain.ExecuteActionForBookmark(BookmarkId, objdbfrm)
        End Sub

        Friend Sub RenameBookmark(ByVal sender As Object, ByVal e As EventArgs)
            If BookmarkId < 1 Then Return
            Dim newName As String = modMainHelper.InputBox("Enter a name for the bookmark.", "Rename Bookmark", bookmarkName, " "c, Nothing).Trim
            If newName = "" OrElse newName = bookmarkName Then Return
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "UPDATE locationbookmarks SET BookmarkName=@name WHERE BookmarkId=@bid"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@name", newName))
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@bid", BookmarkId.ToString()))
            If objdbfrm.ParameterizedNonQuery(query) Then
                bookmarkName = newName
                currentSN.Text = newName & If(objFrmMain.bShowIDs, " (" & BookmarkId & ")", "")
            End If
        End Sub

        Friend Sub DeleteBookmark(ByVal sender As Object, ByVal e As EventArgs)
            If BookmarkId < 1 Then Return
            If MessageBox.Show("Delete the bookmark " & bookmarkName & "?", "Delete Bookmark", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
            Dim query As New EvvaLin.Interfaces.ParameterizedQuery With {.Query = "DELETE FROM locationbookmarks WHERE BookmarkId=@bid"}
            query.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@bid", BookmarkId.ToString()))
            If objdbfrm.ParameterizedNonQuery(query) Then currentSN.Remove()
        End Sub
    End Class

#End Region

    ''' <summary>
    ''' A refresh of the tree that, with clearSavedNodes, also forgets the nodes kept between
    ''' refreshes (as SuperRefresh does).
    ''' </summary>
    Friend Sub refreshNodes(ByVal FullRefresh As Boolean, ByVal CacheUpdate As Boolean, ByVal clearSavedNodes As Boolean)
        If clearSavedNodes Then objCache.SavedNodes.Clear()
        refreshNodes(FullRefresh, CacheUpdate)
    End Sub

    ''' <summary>
    ''' A dataview (as the six-argument overload) that may not be saved (disableSave) and belongs
    ''' to a workspace (workspaceGuid, Empty for none).
    ''' </summary>
    Public Sub OpenWindow_DataView(ByVal ViewID As Integer, ByVal Type As Integer, ByVal ID As Integer, ByVal NodeKey As String, ByVal ExtraWhere As String, ByVal extraWhereOnly As Boolean, ByVal disableSave As Boolean, ByVal workspaceGuid As Guid)
        If String.IsNullOrEmpty(NodeKey) Then NodeKey = "Dataview\" & ViewID & "\" & Type & "\" & ID
        If g_OpenWindows.List.ContainsKey(NodeKey) Then
            Dim f As frmDataView = DirectCast(g_OpenWindows.List(NodeKey), frmDataView)
            If NodeKey = "Dataview Main" AndAlso Not f.LoadingList Then f.UpdateList(ViewID, Type, ID, ExtraWhere, extraWhereOnly, workspaceGuid)
            BringFormToFront(f)
        Else
            Dim frm As New frmDataView(ViewID, Type, ID, ExtraWhere, extraWhereOnly, disableSave, workspaceGuid)
            g_OpenWindows.List.Add(NodeKey, frm)
            SetupWindow(frm, NodeKey, NodeKey = "Dataview Main" OrElse NodeKey.Contains("navigation\"), True, False)
            g_Audit.AuditAction(NodeKey & "-" & frm.Text, AuditActions.OpenWindow, ViewID, objDB, "")
        End If
    End Sub

End Class
