' Builds the Schedules, Templates, Data Views and Reports branches of treeMain from DataSets held
' in objCache, and handles keyboard and expand/collapse events on that tree. Every filler finds
' its branch by fixed child indexes, clears it, returns early when the user lacks the needed
' permission, and attaches new nodes in one AddRange at the end. The data view and report fillers
' also rebuild mnuDataView and mnuReportGen so that each menu lists the same folders and items as
' the tree. On Delete, treeMain_KeyUp chooses what to delete from the node's localized FullPath
' prefix, its depth and its ImageIndex. It relies on the image indexes the fillers assign, such as
' 19 for schedules and 25 for templates.
Imports System.ComponentModel
Imports EvvaLin.Data
Imports EvvaLin.Interfaces
Imports EvvaLin.Controls.Scheduling
Imports EvvaLinCommon
Imports LTServiceNET
Imports PropertyGridSorter
Imports IxbeDor
Imports MireVia.Localization
Imports MySql.Data.MySqlClient

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Tree Node Populators"


#Region "TreeView --> Admin Drill Down"

    ' ****************************************************************************
    ' *** Purpose:    fills the Schedule Prong of node tree
    ' *** Input:   Database object (passed byref)
    ' ****************************************************************************
    Private Sub fillScheduleNodes(ByRef objdb As db)
        ' The branch is found purely by position, as the third child of the third root node, so
        ' any change to the root layout changes which node gets cleared and filled.
        Dim adminNode As TreeNode = treeMain.Nodes(2).Nodes(2)
        Dim rsSchedules As DataSet
        Dim al As New ArrayList
        Try

            ' Clearing comes before the permission check, so a user without access sees an empty
            ' branch rather than nodes left over from an earlier fill.
            adminNode.Nodes.Clear()

            ' Schedules are gated by the agent-templates permission, the same flag
            ' fillTemplateNodes checks.
            If (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanAccessAgentTemplates) = False) Then Return

            rsSchedules = objCache.RSSchedule
            If Not rsSchedules Is Nothing Then
                If rsSchedules.Tables(0).Rows.Count > 0 Then
                    For Each r2 As DataRow In rsSchedules.Tables(0).Rows
                        'node name
                        Dim sName As String = r2("Name").ToString
                        ' With bShowIDs set, a row named "Nightly" with ScheduleID 12 is shown as
                        ' "Nightly (12)".
                        If bShowIDs Then sName &= " (" & r2("ScheduleID").ToString & ")"
                        'node creation
                        Dim tn As New TreeNode(sName)
                        With tn
                            ' Tag holds the integer ID that later handlers read back. The Delete
                            ' key in treeMain_KeyUp only recognises schedule nodes with ImageIndex
                            ' 19, so the two values must stay in step.
                            .Tag = CInt(r2("ScheduleID"))
                            .ImageIndex = 19
                            .SelectedImageIndex = 19
                        End With
                        'add node to arraylist
                        al.Add(tn)
                    Next
                End If
            End If
            ' Any failure here is swallowed, including a call on Nothing when the cache held no
            ' set.
            Try : rsSchedules.Dispose() : Catch : End Try
            rsSchedules = Nothing
            'add our scheduled nodes
            Dim nodes(al.Count - 1) As TreeNode
            ' When no rows were read, the array was declared with upper bound -1, which gives it
            ' zero length, so AddRange below adds nothing.
            al.CopyTo(nodes)
            al = Nothing
            ' Nodes are attached only after the loop. If any row throws, for example on an ID that
            ' CInt cannot convert, control skips to the handler and the branch stays empty.
            adminNode.Nodes.AddRange(nodes)
        Catch ex As Exception
            ' Errors are only written to the event log; the user sees an empty branch.
            modUtil.LogEvent(String.Format("Error loading schedule nodes from cache. Ex: {0}", ex.Message))
        End Try
    End Sub

    ' ****************************************************************************
    ' *** Purpose:    fills the Template Prong of node tree
    ' *** Input:   Database object (passed byref)
    ' ****************************************************************************
    Private Sub fillTemplateNodes(ByRef objdb As db)
        ' Mirrors fillScheduleNodes but targets the sixth admin child and uses image 25, which
        ' treeMain_KeyUp checks before deleting a template.
        Dim adminNode As TreeNode = treeMain.Nodes(2).Nodes(5)
        Dim rsTemplates As DataSet
        Dim al As New ArrayList
        Try

            adminNode.Nodes.Clear()

            ' Returns after the clear, so users without the permission get an empty branch.
            If (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanAccessAgentTemplates) = False) Then Return

            rsTemplates = objCache.RSTemplates
            If Not rsTemplates Is Nothing Then
                If rsTemplates.Tables(0).Rows.Count > 0 Then
                    For Each r2 As DataRow In rsTemplates.Tables(0).Rows
                        'node name
                        Dim sName As String = r2("Name").ToString
                        If bShowIDs Then sName &= " (" & r2("TemplateID").ToString & ")"
                        'node creation
                        Dim tn As New TreeNode(sName)
                        With tn
                            ' The TemplateID stored here is the key later actions use; the
                            ' displayed text may carry the ID suffix when bShowIDs is set.
                            .Tag = CInt(r2("TemplateID"))
                            .ImageIndex = 25
                            .SelectedImageIndex = 25
                        End With
                        'add node to arraylist
                        al.Add(tn)
                    Next
                End If
            End If
            Try : rsTemplates.Dispose() : Catch : End Try
            rsTemplates = Nothing
            'add our template nodes
            Dim nodes(al.Count - 1) As TreeNode
            al.CopyTo(nodes)
            al = Nothing
            adminNode.Nodes.AddRange(nodes)
        Catch ex As Exception
            modUtil.LogEvent(String.Format("Error loading template nodes from cache. Ex: {0}", ex.Message))
        End Try
    End Sub

#End Region

#Region "TreeView --> Data Views Drill Down"
    ' ****************************************************************************
    ' *** Purpose:    fills the Dataview Prong of node tree
    ' *** Input:   Database object (passed byref)
    ' ****************************************************************************
    Private Sub FillDataviewNodes(ByRef objb As db)
        Try

            'Build Node Report
            Dim al As New ArrayList
            ' Data views live under the tenth child of the second root node.
            Dim nodeIndex As Integer = 9

            ' The menu is reused and emptied when it exists, and created otherwise, so repeated
            ' fills never duplicate entries.
            If mnuDataView IsNot Nothing Then
                mnuDataView.MenuItems.Clear()
            Else
                mnuDataView = New MenuItem("Dataviews")
            End If

            ' The root node is reset with Tag 0 and its image even when the permission check below
            ' returns, so it always stays in a known state.
            With treeMain.Nodes(1).Nodes(nodeIndex)
                .Nodes.Clear()
                .ImageIndex = 105
                .SelectedImageIndex = 105
                .Tag = 0
            End With

            ' The branch is filled if the user may see data views or view reports; either
            ' permission is enough.
            If Not (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DataView_Visible) OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewReports)) Then Return

            Dim n As TreeNode
            Dim folders As New Hashtable
            Dim menuFolder As New Hashtable

            ' ADD Folders here
            If objCache.RSDataViewFolders IsNot Nothing Then
                If objCache.RSDataViewFolders.Tables(0).Rows.Count > 0 Then
                    For Each r As DataRow In objCache.RSDataViewFolders.Tables(0).Rows
                        Try
                            n = Nothing
                            ' Data view folder nodes get no Tag, unlike report folders, which
                            ' store their FolderID.
                            n = New TreeNode(r("Name").ToString)
                            With n
                                .ImageIndex = 106
                                .SelectedImageIndex = 106
                            End With
                            ' The node is queued before the hashtable insert. With a duplicate
                            ' FolderID, folders.Add throws after this, so the folder still appears
                            ' in the tree, but it gets no menu entry and receives no data views.
                            al.Add(n)

                            ' add to the hash table
                            folders.Add(CInt(r("FolderID")), n)

                            Dim menuItem As New MenuItem(r("Name").ToString)
                            mnuDataView.MenuItems.Add(menuItem)

                            ' Both hashtables use CInt keys, so the lookups in the next loop match
                            ' on the boxed Integer value.
                            menuFolder.Add(CInt(r("FolderID")), menuItem)
                        Catch ex As Exception
                            modUtil.LogEvent(String.Format("Error loading dataview folder node from cache. Ex: {0}", ex.Message))
                        End Try
                    Next
                End If
            End If

            ' ADD Data Views Here
            If objCache.RSDataViews IsNot Nothing Then
                If objCache.RSDataViews.Tables(0).Rows.Count > 0 Then
                    For Each r As DataRow In objCache.RSDataViews.Tables(0).Rows
                        Dim pNode As TreeNode = Nothing
                        Dim pMenu As MenuItem = Nothing
                        ' A data view whose FolderID has no loaded folder falls back to the branch
                        ' root and the top-level Dataviews menu.
                        If folders.ContainsKey(CInt(r("FolderID"))) Then
                            pNode = folders(CInt(r("FolderID")))
                            pMenu = menuFolder(CInt(r("FolderID")))
                        Else
                            ' These views are added straight to the root before the folder nodes
                            ' are appended below, so they come first in the root's Nodes
                            ' collection.
                            pNode = treeMain.Nodes(1).Nodes(nodeIndex)
                            pMenu = mnuDataView
                        End If

                        Dim sName As String = r("Name").ToString
                        If bShowIDs Then sName &= " (" & r("DataViewID").ToString & ")"

                        ' Views are added into folder nodes before those folders are attached to
                        ' the tree. This loop has no per-row Try, so one bad row stops the rest
                        ' and skips attaching the folders.
                        With pNode.Nodes.Add(sName)
                            .Tag = CInt(r("DataViewID"))
                            .ImageIndex = 107
                            .SelectedImageIndex = 107
                        End With


                        ' Underscores become spaces only in the menu text here, while the tree
                        ' text keeps the raw name. The menu item's Tag carries the DataViewID for
                        ' the shared MenuHandler.
                        pMenu.MenuItems.Add(r("Name").ToString.Replace("_", " "), AddressOf MenuHandler).Tag = CInt(r("DataViewID"))
                    Next
                End If
            End If

            'add our dataview folder nodes
            Dim nodes(al.Count - 1) As TreeNode
            al.CopyTo(nodes)
            al = Nothing
            treeMain.Nodes(1).Nodes(nodeIndex).Nodes.AddRange(nodes)
        Catch ex As Exception
            modUtil.LogEvent(String.Format("Error loading dataview items from cache. Ex: {0}", ex.Message))
        End Try
    End Sub
#End Region

#Region "TreeView --> Reports Drill Down"
    ' ****************************************************************************
    ' *** Purpose:    fills the report Prong of node tree
    ' *** Input:   Database object (passed byref)
    ' ****************************************************************************
    Private Sub fillReportNodes(ByRef objdb As db)
        Try

            'Build Node Report
            Dim al As New ArrayList
            Dim nodeIndex As Integer = 3  'Reports is located at treeMain.Nodes(2).Nodes(3)

            ' Unlike mnuDataView, mnuReportGen is only cleared here and never created, so this
            ' method needs it to exist already.
            If mnuReportGen IsNot Nothing Then
                mnuReportGen.MenuItems.Clear()
            End If

            With treeMain.Nodes(2).Nodes(nodeIndex)
                .Nodes.Clear()
                .ImageIndex = 104
                .SelectedImageIndex = 104
                .Tag = 0
            End With

            If Not (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewReports)) Then Return

            Dim n As TreeNode
            Dim nm As MenuItem
            Dim tb As String

            Dim folders As New Hashtable
            Dim menuFolder As New Hashtable

            ' ADD Folders here
            If objCache.RSReportFolders IsNot Nothing Then
                If objCache.RSReportFolders.Tables(0).Rows.Count > 0 Then
                    For Each r2 As DataRow In objCache.RSReportFolders.Tables(0).Rows
                        Try
                            n = Nothing
                            nm = Nothing
                            tb = ""
                            n = New TreeNode(r2("Name").ToString)
                            With n
                                ' Report folders store their FolderID in Tag. treeMain_KeyUp uses
                                ' that value and image 97 when deleting a report folder.
                                .Tag = CInt(r2("FolderID"))
                                .ImageIndex = 97
                                .SelectedImageIndex = 97
                            End With
                            al.Add(n)

                            ' add to the hash table
                            folders.Add(CInt(r2("FolderID")), n)

                            nm = New MenuItem(r2("Name").ToString)
                            ' These menu items are picked out by exact folder name, so a renamed
                            ' folder leaves the reference from an earlier fill or the initial
                            ' value unchanged.
                            If r2("Name").ToString = "Client Reports" Then ClientReportIndex = nm
                            If r2("Name").ToString = "Location Reports" Then LocationReportIndex = nm
                            ' If this throws, the tree node and folders entry added above stay, so
                            ' that folder shows in the tree without a menu.
                            mnuReportGen.MenuItems.Add(nm)
                            menuFolder.Add(CInt(r2("FolderID")), nm)
                        Catch ex As Exception
                            modUtil.LogEvent(String.Format("Error loading Report Folder nodes. Ex: {0}", ex.Message))
                        End Try
                    Next
                End If
            End If


            If objCache.RSReports IsNot Nothing Then
                If objCache.RSReports.Tables(0).Rows.Count > 0 Then
                    ' ADD Reports Here
                    For Each r1 As DataRow In objCache.RSReports.Tables(0).Rows
                        Dim pNode As TreeNode = Nothing
                        Dim pMenu As MenuItem = Nothing

                        ' Reports whose folder was not loaded go under the Reports root node and
                        ' the top of mnuReportGen.
                        If folders.ContainsKey(CInt(r1("FolderID"))) Then
                            pNode = folders(CInt(r1("FolderID")))
                            pMenu = menuFolder(CInt(r1("FolderID")))
                        Else
                            pNode = treeMain.Nodes(2).Nodes(nodeIndex)
                            pMenu = mnuReportGen
                        End If

                        ' Report names have underscores replaced with spaces in both the tree and
                        ' the menu text; data views do this only in the menu.
                        Dim sName As String = r1("Name").ToString.Replace("_", " ")
                        If bShowIDs Then sName &= " (" & r1("ReportID").ToString & ")"

                        With pNode.Nodes.Add(sName)
                            .Tag = CInt(r1("ReportID"))
                            .ImageIndex = 20
                            .SelectedImageIndex = 20
                        End With


                        pMenu.MenuItems.Add(r1("Name").ToString.Replace("_", " "), AddressOf MenuHandler).Tag = CInt(r1("ReportID"))
                    Next
                End If
            End If

            Try
                ' Folder submenus that received no reports are removed from their parent, while
                ' the matching empty tree folders are kept. Removing from m.Parent does not change
                ' menuFolder.Values, so the loop is unaffected.
                For Each m As MenuItem In menuFolder.Values
                    If m.MenuItems.Count = 0 Then
                        m.Parent.MenuItems.Remove(m)
                    End If
                Next
            Catch ex As Exception
                modUtil.LogEvent(String.Format("Error removing menu items. Ex: {0}", ex.Message))
            End Try


            'add our report nodes


            Dim nodes(al.Count - 1) As TreeNode
            al.CopyTo(nodes)
            al = Nothing
            ' Folder nodes, already filled with their reports, are attached after any reports that
            ' went straight under the root.
            treeMain.Nodes(2).Nodes(nodeIndex).Nodes.AddRange(nodes)
        Catch ex As Exception
            modUtil.LogEvent(String.Format("Error loading Tree nodes in fillReportNodes. Ex: {0}", ex.Message))
        End Try
    End Sub

#End Region

#End Region

#Region "re-implement tree dubbing functions"
    ''' <summary>
    ''' TreeDub is a one-shot flag: while it is set, the next expand or collapse is cancelled and
    ''' the flag is reset, so only that single event is suppressed.
    ''' </summary>
    Private Sub treeMain_BeforeExpand(sender As Object, e As TreeViewCancelEventArgs) Handles treeMain.BeforeExpand
        If TreeDub = True Then
            TreeDub = False
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' Shares the TreeDub flag with BeforeExpand, so whichever of the two events fires first
    ''' consumes it.
    ''' </summary>
    Private Sub treeMain_BeforeCollapse(sender As Object, e As TreeViewCancelEventArgs) Handles treeMain.BeforeCollapse
        If TreeDub = True Then
            TreeDub = False
            e.Cancel = True
        End If
    End Sub
    Private Sub treeMain_KeyPress(sender As Object, e As KeyPressEventArgs) Handles treeMain.KeyPress
        Try
            'Enter acts like a left click on the selected node.
            If Asc(e.KeyChar) = 13 Then
                ' With no selected node, n.FullPath below throws and the empty Catch swallows it,
                ' so Enter does nothing.
                Dim n As TreeNode = getSelectedNode(sender, e)
                m_SaVedNode = n
                TreeLeftClick = n.FullPath
                ' Enter is handled as a left click at the node's X position: the node and its path
                ' are saved first, then the MouseUp handler runs with a fabricated event (one
                ' click, Y of 1).
                Me.treeMain_MouseUP(treeMain, New MouseEventArgs(MouseButtons.Left, 1, n.Bounds.X, 1, 0))
            End If
        Catch : End Try
    End Sub

    Private Sub treeMain_KeyUp(sender As Object, e As KeyEventArgs) Handles treeMain.KeyUp
        Try
            Select Case e.KeyCode
                Case Keys.Right
                    ' Right and Left expand and collapse the selected node; with no selection they
                    ' do nothing.
                    Dim rightNode As TreeNode = getSelectedNode(sender, e)
                    If rightNode Is Nothing Then Exit Sub
                    rightNode.Expand()
                Case Keys.Left
                    Dim leftNode As TreeNode = getSelectedNode(sender, e)
                    If leftNode Is Nothing Then Exit Sub
                    leftNode.Collapse()
                Case Keys.Delete
                    ' Delete with both Ctrl and Alt held is ignored; every other Delete goes
                    ' through the path-based dispatch below.
                    If e.Control And e.Alt Then
                        ' nothing
                    Else
                        Dim n As TreeNode = getSelectedNode(sender, e)
                        If n Is Nothing Then Exit Sub
                        'for "Groups" branch
                        If n.FullPath.StartsWith(FormLocalizer.GetString("Global.Groups") + "\") Then
                            ' Only these image indexes, with a non-null Tag, count as groups. The
                            ' node is removed only when DeleteGroup returns True, and other tagged
                            ' nodes are removed from their group instead.
                            If (n.ImageIndex = 37 Or n.ImageIndex = 31 Or n.ImageIndex = 30 Or n.ImageIndex = 166 Or n.ImageIndex = 167 Or n.ImageIndex = 168) And Not n.Tag Is Nothing Then
                                'delete
                                If DeleteGroup(CInt(n.Tag), n.Text) Then n.Remove()
                            ElseIf Not n.Tag Is Nothing Then
                                'for Client_Columns in group
                                RemoveFromGroup(n)
                            Else
                                Exit Sub
                                ' nothing, an incorrect node clicked
                            End If

                            'for "Scripts" branch
                        ElseIf n.FullPath.StartsWith(FormLocalizer.GetString("Global.Scripts") + "\") Then
                            ' Deleting a script folder needs the execute permission and triggers a
                            ' full tree refresh. Script nodes (image 63) are handed to
                            ' DeleteScript with no check here.
                            If n.ImageIndex = 95 Then
                                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Scripts_Execute) Then
                                    If DeleteScriptFolder(n) Then FullTreeRefresh()
                                End If
                            ElseIf n.ImageIndex = 63 Then
                                DeleteScript(n)
                            Else
                                Exit Sub
                                ' nothing, an incorrect node clicked
                            End If

                            'for "Clients" branch
                        ElseIf n.FullPath.StartsWith(FormLocalizer.GetString("Global.Clients") + "\") And NodeDepth(n.FullPath) = 4 And (n.Text <> FormLocalizer.GetString("Global.Network")) AndAlso n.Parent.Text <> FormLocalizer.GetString("Global.Contacts") Then
                            'for Client_Columns branch
                            DeletePC(n)
                        ElseIf n.FullPath.StartsWith(FormLocalizer.GetString("Global.Clients") + "\") And NodeDepth(n.FullPath) = 5 And n.Parent.Text = FormLocalizer.GetString("Global.Network") Then
                            'for Network Devices branch
                            DeleteDevice(n)

                        ElseIf n.FullPath.StartsWith(FormLocalizer.GetString("Global.Clients") + "\") And NodeDepth(n.FullPath) = 4 And n.Parent.Text = FormLocalizer.GetString("Global.Contacts") Then
                            ' Contacts are reachable at depth 4 under a client's Contacts node and
                            ' at depth 2 under the Contacts root, and both go to DeleteContact.
                            DeleteContact(n)
                        ElseIf n.FullPath.StartsWith(FormLocalizer.GetString("Global.Contacts") + "\") And NodeDepth(n.FullPath) = 2 Then
                            DeleteContact(n)
                        ElseIf n.FullPath.StartsWith(FormLocalizer.GetString("Global.Clients") + "\") And NodeDepth(n.FullPath) = 6 And n.Parent.Text = FormLocalizer.GetString("Global.Monitors") Then
                            ' The permission is checked against the computer whose ID sits in the
                            ' Tag two levels up, the client node above the Monitors folder.
                            If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Monitors_Edit, CInt(n.Parent.Parent.Tag)) Then
                                DeleteMonitor(CInt(n.Tag))
                            Else
                                ExclamationMessage(FormLocalizer.GetString("Global.AccessDenied"))
                            End If

                        ElseIf n.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}\", "Global.Admin", "Global.Users")) And n.ImageIndex = 93 Then
                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.User_Edit) Then
                                Dim ret1 As DialogResult = ConfirmMessage(FormLocalizer.GetString("QuesDeleteUserFolder"))
                                If ret1 = Windows.Forms.DialogResult.Yes Then
                                    ' After the user confirms, the folder row is deleted by the ID
                                    ' in Tag, the action is audited and echoed to the console, and
                                    ' only then is the node removed.
                                    objDB.Execute("Delete From UserFolders Where FolderID=" & n.Tag.ToString)
                                    g_Audit.AuditAction(n.Text, 74, CInt(n.Tag.ToString), objDB)
                                    objFrmConsole.AddLine(n.Text & " Deleted")
                                    n.Remove()
                                End If
                            End If
                        ElseIf n.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}\", "Global.Admin", "Global.Reports")) And n.ImageIndex = 97 Then
                            'Do we need a user permission for this?
                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Reports_Edit) Then
                                ' GetNodeCount(True) counts every descendant, so a report folder
                                ' can be deleted only when it holds no reports; otherwise the user
                                ' is told it must be emptied first.
                                If (n.GetNodeCount(True) = 0) Then
                                    Dim ret1 As DialogResult = ConfirmMessage(FormLocalizer.GetString("QuesDeleteReportFolder"))
                                    If ret1 = Windows.Forms.DialogResult.Yes Then
                                        objDB.Execute("Delete From ReportFolders Where FolderID =" & n.Tag.ToString & ";")
                                        n.Remove()
                                    End If
                                Else
                                    ExclamationMessage(FormLocalizer.GetString("InfoDeleteReportFolder"))
                                End If
                            End If

                        ElseIf n.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}\", "Global.Admin", "Global.ToolsAndTweaks")) And n.ImageIndex = 17 Then
                            ' Tools, schedules, templates and custom commands are each matched by
                            ' Admin sub-path plus image index. Schedules and templates use 19 and
                            ' 25, the same values the fillers above assign.
                            DeleteTool(n)
                        ElseIf n.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}\", "Global.Admin", "Global.Schedules")) And n.ImageIndex = 19 Then
                            DeleteSchedule(n)
                        ElseIf n.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}\", "Global.Admin", "Global.Templates")) And n.ImageIndex = 25 Then
                            DeleteTemplate(n)
                        ElseIf n.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}\", "Global.Admin", "Global.CustomCommands")) And n.ImageIndex = 21 Then
                            DeleteCommand(n)
                        ElseIf n.FullPath.StartsWith(localizer.FormatLocalString("{0}\", "Global.Searches")) And (n.ImageIndex = 191 Or n.ImageIndex = 192 Or n.ImageIndex = 193) Then
                            DeleteSearch(CInt(n.Tag))
                        ElseIf n.FullPath.StartsWith(FormLocalizer.GetString("Global.Operations")) Then
                            ' Here the prefix has no trailing separator, so any path starting with
                            ' the Operations text matches, including the root node itself.
                            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Manage_Links) Then
                                If n.ImageIndex = 2 Then
                                    'it is a folder delete all links in that folder
                                    Dim result As DialogResult = ConfirmMessage(FormLocalizer.GetString("QuesDeleteLinkFolder"))
                                    If result = Windows.Forms.DialogResult.Yes Then
                                        ' A folder node (image 2) deletes every link whose
                                        ' Category equals the node text, so one keypress can
                                        ' remove many rows.
                                        objDB.Execute("Delete From Links Where Category=" & CheckString(n.Text, ";", True))
                                        n.Remove()
                                    End If
                                ElseIf n.ImageIndex = 3 Then
                                    Dim result As DialogResult = ConfirmMessage(FormLocalizer.GetString("QuesDeleteLink"))
                                    If result = Windows.Forms.DialogResult.Yes Then
                                        ' A link node (image 3) is deleted by its Name, so every
                                        ' link sharing that name is removed.
                                        objDB.Execute("Delete From Links Where Name=" & CheckString(n.Text, ";", True))
                                        n.Remove()
                                    End If
                                End If
                            End If
                        End If
                    End If
                ' These keys match explicitly but run no code, just as unlisted keys do; all
                ' exceptions in this handler are discarded.
                Case Keys.Up
                Case Keys.Down
                Case Keys.Enter
                Case Keys.Select
                Case Keys.Print
                Case Keys.Execute
                Case Keys.Snapshot
                Case Keys.Insert
            End Select
        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Private Sub treeMain_MouseEnter(sender As Object, e As EventArgs) Handles treeMain.MouseEnter
        ' The arrow cursor is restored only when no mouse button is held, so a cursor set during a
        ' button-down action is left as is.
        If Form.MouseButtons = MouseButtons.None Then
            treeMain.Cursor = Cursors.Arrow
        End If
    End Sub
#End Region
End Class
