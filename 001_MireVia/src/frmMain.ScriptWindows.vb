' Opens or re-focuses the main form's child windows: group and location pickers, scheduled
' scripts, scripts, the task scheduler, the dashboard, timesheets and script logs. Each opener
' builds a string key and looks it up in g_OpenWindows.List. If the key is found, the existing
' form is brought forward; otherwise a new form is built, stored under that key, passed to
' SetupWindow and usually recorded through g_Audit. getSelectedNode works out which tree node an
' event refers to, whether the event came from a menu item, a tree or a list view. Helpers check
' group membership and select a tab page by name anywhere in a window.
Imports System.Drawing
Imports EvvaLinCommon
Imports EvvaLin.Data
Imports EvvaLin.Controls
Imports EvvaLin.Xml
Imports EvvaLin.Library
Imports EvvaLin.ComWrapper
Imports EvvaLinCommon.SqlHelper
Imports EvvaLin.Timers
Imports EvvaLin.DataEngine
Imports EvvaLin.DataEngine.DataElements

Imports DevExpress.[Shared]
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils
Imports EvvaLin.Interfaces

Partial Public Class frmMain
    Inherits Form

#Region "Form Setup"

#Region "Form Variables"

#End Region

#End Region

    ''' <summary>
    ''' Returns True when the computer node's Tag appears among the Tags of the group node's
    ''' computer children. Otherwise it asks the database whether a subGroups row links the two IDs.
    ''' Both Tags must convert to Integer, or CInt throws.
    ''' </summary>
    Private Function GroupNodeContainsComputerNode(ByVal groupNode As TreeNode, ByVal computerNode As TreeNode) As Boolean
        Dim computerIds As New HashSet(Of Integer)
        ' Only direct children are examined, and only those whose selected image index passes
        ' ImageIsComputer; deeper descendants are not visited.
        For Each currentChild As TreeNode In groupNode.Nodes
            If ImageIsComputer(currentChild.SelectedImageIndex) Then
                computerIds.Add(CInt(currentChild.Tag))
            End If
        Next

        If (computerIds.Contains(CInt(computerNode.Tag))) Then
            Return True
        End If

        ' couldn't find the computer in the tree of this group's children,
        ' let's check the database explicitly
        Dim query As String = "SELECT COUNT(ComputerId) FROM subGroups WHERE groupID={0} AND computerID={1}"
        ' The tree may not hold every member, so the subGroups table is checked as well. For
        ' example, group Tag 4 and computer Tag 19 produce "...WHERE groupID=4 AND computerID=19".
        query = String.Format(query, CInt(groupNode.Tag), CInt(computerNode.Tag))
        Dim containsCount As Integer = objDB.GetValue(query, "-9999")
        ' Only a count of exactly 1 counts as membership; a count of 0, or 2 from duplicate rows,
        ' gives False.
        Return (containsCount = 1)
    End Function


#Region "Common Functions"

    ''' <summary>
    ''' Resolves the tree node an event refers to. Menu items use the tree behind their context
    ''' menu, or treeMain when there is none. Tree senders use their SelectedNode, and list views
    ''' map a computer ID to its cached node. Any failure yields Nothing, so callers must be ready
    ''' for that.
    ''' </summary>
    Friend Function getSelectedNode(ByVal sender As Object, ByVal e As System.EventArgs) As TreeNode
        Dim node As TreeNode = Nothing
        Dim treeView As TreeView

        Try
            If TypeOf sender Is MenuItem Then
                'Normally this
                Dim tmpMenuItem As MenuItem = CType(sender, MenuItem)
                Try
                    ' A menu item with no context menu is taken to come from the main menu, so
                    ' treeMain is treated as the source tree.
                    If tmpMenuItem.GetContextMenu Is Nothing Then
                        treeView = treeMain
                        If treeView Is Nothing = False Then
                            ' m_SaVedNode takes priority over the tree's SelectedNode, but only
                            ' when its tree has the same Name as the source tree; trees are
                            ' compared by Name, not by reference.
                            If Not m_SaVedNode Is Nothing Then
                                If treeView.Name = m_SaVedNode.TreeView.Name Then
                                    node = m_SaVedNode
                                End If
                            End If
                        End If
                        ' Without a usable saved node, the tree's current selection is used, which
                        ' may itself be Nothing.
                        If node Is Nothing Then
                            node = treeView.SelectedNode
                        End If
                    Else
                        If TypeOf tmpMenuItem.GetContextMenu.SourceControl Is TreeView Then
                            treeView = CType(tmpMenuItem.GetContextMenu.SourceControl, TreeView)
                            Try
                                If Not m_SaVedNode Is Nothing Then
                                    If treeView.Name = m_SaVedNode.TreeView.Name Then
                                        node = m_SaVedNode
                                    End If
                                End If
                            Catch
                            End Try
                            If node Is Nothing Then
                                node = treeView.SelectedNode
                            End If
                        ElseIf TypeOf tmpMenuItem.GetContextMenu.SourceControl Is Button Then
                            'Meaning We are comming from saved filters menu.
                            'No need to set any variable
                        ElseIf TypeOf tmpMenuItem.GetContextMenu.SourceControl Is ListView Then
                            ' For a list view context menu, the first non-Nothing command location
                            ' supplies the computerID, and its node comes from the cache; later
                            ' entries are ignored.
                            Dim cmd As EvvaLinCommandArgs() = GetCommandLocation(sender, e)
                            For Each tmpCmdLoc As EvvaLinCommandArgs In cmd
                                If tmpCmdLoc Is Nothing = False Then
                                    node = objCache.GetNode(tmpCmdLoc.computerID, clsCache.NodeType.Computers)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                Catch ex As Exception

                End Try
            ElseIf TypeOf sender Is TreeView Then
                'This is for clicking branches
                Try
                    treeView = CType(sender, TreeView)
                    ' node is always Nothing at this point, so this simply takes the tree's
                    ' SelectedNode.
                    If node Is Nothing Then node = treeView.SelectedNode
                Catch

                End Try
            ElseIf TypeOf sender Is ListView Then
                Try
                    Dim listview2 As ListView = CType(sender, ListView)
                    ' The first selected item's first column is read as the computer ID. With no
                    ' selection or non-numeric text, the exception is swallowed and node stays
                    ' Nothing.
                    Dim computerID As Integer = CInt(listview2.SelectedItems(0).SubItems(0).Text)
                    node = objCache.GetNode(computerID, clsCache.NodeType.Computers)
                Catch

                End Try
            End If
        Catch ex As Exception
            ' Any unexpected error anywhere above resets the result to Nothing.
            node = Nothing
        End Try
        Return node
    End Function

#End Region

    ''' <summary>
    ''' Walks the control tree depth-first, listing a control before its descendants and including
    ''' the starting control itself. A form with a TabControl whose page holds a second TabControl
    ''' yields {outer, inner}.
    ''' </summary>
    Private Function getAllTabControlsInControl(ByVal control As Windows.Forms.Control) As TabControl()
        Dim list As New List(Of TabControl)
        If TypeOf control Is Windows.Forms.TabControl Then list.Add(DirectCast(control, Windows.Forms.TabControl))
        For Each child As System.Windows.Forms.Control In control.Controls
            Dim ret = getAllTabControlsInControl(child)
            list.AddRange(ret)
        Next

        Return list.ToArray()
    End Function

    ''' <summary>
    ''' Selects the first tab page, across all tab controls in search order, whose Name matches
    ''' sectionName ignoring case. The search stops at the first hit; with no match, no tab changes.
    ''' </summary>
    Private Sub focusTabOnWindow(ByVal window As Form, ByVal sectionName As String)
        ' Lower-casing both sides here and below makes the Name comparison case-insensitive.
        sectionName = sectionName.ToLower()

        For Each tabControl As Windows.Forms.TabControl In getAllTabControlsInControl(window)
            For Each tabPage As Windows.Forms.TabPage In tabControl.TabPages
                If tabPage.Name.ToLower() = sectionName Then
                    tabControl.SelectedTab = tabPage
                    Return
                End If
            Next
        Next
    End Sub

#Region "Opening Windows"

    ''' <summary>
    ''' Needs the GroupUpdate permission. The window key joins the node's Tag and Text with no
    ''' separator, so Tag 12 with Text "Main Office" gives "GroupPicker\12Main Office".
    ''' </summary>
    Public Sub OpenWindow_GroupPicker(ByVal sender As Object, ByVal e As System.EventArgs)
        Const windowKey As String = "GroupPicker"

        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.GroupUpdate) Then
            MessageBox.Show("Access is denied, need the Groups Update permission.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        Dim node As TreeNode = getSelectedNode(sender, e)
        Dim frmKey As String = windowKey & "\" & CStr(node.Tag) & node.Text
        If g_OpenWindows.List.ContainsKey(frmKey) Then
            Dim f As frmGroupPicker = CType(g_OpenWindows.List(frmKey), frmGroupPicker)
            BringFormToFront(f)
        Else
            ' The object type depends on where the node sits. A node under the localized
            ' "Global.Clients" parent is a Client; otherwise level 2 means Location and level 3
            ' means Computer.
            If node.Parent.Text.ToLower = FormLocalizer.GetString("Global.Clients").ToLower() Then
                g_OpenWindows.List.Add(frmKey, New frmGroupPicker(CInt(node.Tag), frmGroupPicker.ListType.Groups, frmGroupPicker.ObjectType.Client))
            ElseIf node.Level = 2 Then
                g_OpenWindows.List.Add(frmKey, New frmGroupPicker(CInt(node.Tag), frmGroupPicker.ListType.Groups, frmGroupPicker.ObjectType.Location))
            ElseIf node.Level = 3 Then
                g_OpenWindows.List.Add(frmKey, New frmGroupPicker(CInt(node.Tag), frmGroupPicker.ListType.Groups, frmGroupPicker.ObjectType.Computer))
            End If
            ' The form is read back from the shared list by key, so the list, not a local
            ' variable, holds it.
            Dim f As frmGroupPicker = CType(g_OpenWindows.List(frmKey), frmGroupPicker)
            SetupWindow(f, frmKey, False, True, False)
            ' The audit text is the window key plus the form's caption, with object ID 0.
            g_Audit.AuditAction(frmKey & "-" & f.Text, AuditManager.AuditsAction.FormOpen, 0, objDB, "")
        End If
        ' Releases the local references before returning.
        frmKey = Nothing
        node = Nothing
    End Sub

    ''' <summary>
    ''' Needs the LocationsUpdate permission. It always opens a frmGroupPicker listing Locations for
    ''' a Computer, identified by the selected node's Tag.
    ''' </summary>
    Public Sub OpenWindow_LocationPicker(ByVal sender As Object, ByVal e As System.EventArgs)
        Const WindowKey = "LocationPicker"

        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.LocationsUpdate) Then
            MessageBox.Show("Access is denied, need the Groups Update permission.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        Dim node As TreeNode = getSelectedNode(sender, e)
        ' The key follows the same scheme as the group picker but with a different prefix, so both
        ' pickers can be open for the same node.
        Dim frmKey As String = WindowKey & "\" & CStr(node.Tag) & node.Text
        If g_OpenWindows.List.ContainsKey(frmKey) Then
            Dim f As frmGroupPicker = CType(g_OpenWindows.List(frmKey), frmGroupPicker)
            BringFormToFront(f)
        Else
            g_OpenWindows.List.Add(frmKey, New frmGroupPicker(CInt(node.Tag), frmGroupPicker.ListType.Locations, frmGroupPicker.ObjectType.Computer))
            Dim f As frmGroupPicker = CType(g_OpenWindows.List(frmKey), frmGroupPicker)
            SetupWindow(f, frmKey, False, True, False)
            g_Audit.AuditAction(frmKey & "-" & f.Text, AuditManager.AuditsAction.FormOpen, 0, objDB, "")
        End If
        frmKey = Nothing
        node = Nothing
    End Sub

    ''' <summary>
    ''' Opens the scheduled scripts window for one computer, or for all computers when no node is
    ''' selected or the selected node has no parent.
    ''' </summary>
    Public Sub OpenWindow_ScheduledCommands(ByVal sender As Object, ByVal e As System.EventArgs)
        Const WindowKey = "ScheduledScripts"
        Try
            Dim node As TreeNode = getSelectedNode(sender, e)
            Dim computerid As Integer = 0
            Dim scriptName As String = "Scheduled\All Scheduled Scripts"
            If node IsNot Nothing AndAlso node.Parent IsNot Nothing Then
                computerid = CInt(node.Tag)
                ' Tag 7 for a computer named PC1 gives "Scheduled\PC1 Scheduled Scripts". Tag 0 or
                ' below gives "Scheduled\Scheduled Scripts" while computerid stays at that value.
                scriptName = "Scheduled\" & IIf(computerid > 0, getComputerName(computerid) & " ", "").ToString & "Scheduled Scripts"
            End If


            If g_OpenWindows.List.ContainsKey(scriptName) Then
                Dim f As frmScheduledCommands = CType(g_OpenWindows.List(scriptName), frmScheduledCommands)
                BringFormToFront(f)
            Else
                g_OpenWindows.List.Add(scriptName, New frmScheduledCommands(computerid))
                Dim f As frmScheduledCommands = CType(g_OpenWindows.List(scriptName), frmScheduledCommands)
                ' Whether the window opens in its saved state comes from
                ' objConfig.Windows("ScheduledScripts").
                SetupWindow(f, scriptName, CBool(objConfig.Windows(WindowKey)), True, False)
                g_Audit.AuditAction(scriptName & "-" & f.Text, AuditManager.AuditsAction.FormOpen, computerid, objDB, "")
            End If
        Catch ex As Exception
            ' Failures are shown to the user and written to the log with the exception message.
            MessageBox.Show("Could not open Scheduled Scripts. Check logs for more details.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogEvent("Error opening Scheduled Scripts.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' An ltConsoleEventArgs carries the script ID in Args("ScriptID"); any other event opens with
    ''' ID 0, which later becomes a new script.
    ''' </summary>
    Friend Sub OpenWindow_Script(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf e Is ltConsoleEventArgs Then
            OpenWindow_Script(sender, e, CInt(DirectCast(e, ltConsoleEventArgs).Args("ScriptID")))
        Else
            OpenWindow_Script(sender, e, 0)
        End If
    End Sub

    ''' <summary>
    ''' Works out Scriptid, FolderID and the window key from the sender, checks edit rights for
    ''' existing scripts, numbers new-script windows, and then opens or focuses a frmScripts. Any
    ''' exception is swallowed.
    ''' </summary>
    Public Sub OpenWindow_Script(ByVal sender As Object, ByVal e As System.EventArgs, ByVal Scriptid As Integer)
        Const WindowKey = "Scripts"

        Try
            Dim ScriptNode As TreeNode = getSelectedNode(sender, e)
            Dim FolderID As Integer = 0 'Parent ID
            Dim nodeKey As String = "Scripts"
            ' With an explicit ID and a tree sender, or a call with no sender, the key is the
            ' cached script node's FullPath. An ID missing from the cache opens nothing.
            If Scriptid > 0 AndAlso TypeOf sender Is TreeView Then
                If objCache.NodeExists(Scriptid, clsCache.NodeType.Scripts) Then
                    nodeKey = objCache.GetNode(Scriptid, clsCache.NodeType.Scripts).FullPath
                Else
                    Exit Sub
                End If
            ElseIf Scriptid > 0 AndAlso sender Is Nothing Then
                If objCache.NodeExists(Scriptid, clsCache.NodeType.Scripts) Then
                    nodeKey = objCache.GetNode(Scriptid, clsCache.NodeType.Scripts).FullPath
                Else
                    Exit Sub
                End If
            ElseIf ScriptNode IsNot Nothing Then
                ' A node with image index 63 has its Tag used as the script ID and its parent's
                ' Tag as the folder. Any other node's Tag is taken as the folder ID, and the
                ' script ID stays as passed.
                If ScriptNode.ImageIndex = 63 Then 'New Script?
                    Scriptid = CInt(ScriptNode.Tag)
                    FolderID = CInt(ScriptNode.Parent.Tag)
                Else
                    FolderID = CInt(ScriptNode.Tag)
                End If
                nodeKey = ScriptNode.FullPath
            ElseIf TypeOf sender Is ListViewItem Then
                ' A list view item supplies the script ID through its Tag; uncached scripts open
                ' nothing.
                Dim tmpLvwI As ListViewItem = CType(sender, ListViewItem)
                Scriptid = CInt(tmpLvwI.Tag)
                If objCache.NodeExists(Scriptid, clsCache.NodeType.Scripts) Then
                    nodeKey = objCache.GetNode(Scriptid, clsCache.NodeType.Scripts).FullPath
                Else
                    Exit Sub
                End If
            ElseIf TypeOf sender Is ToolStripMenuItem Then
                ' Under an "Open" menu, a zero ID is taken from the item's Tag. A cached script
                ' uses its tree path as the key; an uncached one gets "Scripts\<id>".
                If CType(sender, ToolStripMenuItem).OwnerItem.Text.Contains("Open") Then
                    If Scriptid = 0 Then
                        Scriptid = CInt(IIf(CType(sender, ToolStripMenuItem).Tag Is Nothing, 0, CType(sender, ToolStripMenuItem).Tag))
                    End If
                    If Scriptid > 0 Then
                        If objCache.NodeExists(Scriptid, clsCache.NodeType.Scripts) Then
                            nodeKey = objCache.GetNode(Scriptid, clsCache.NodeType.Scripts).FullPath
                        Else
                            nodeKey = nodeKey & "\" & Scriptid
                        End If
                    End If
                ElseIf CType(sender, ToolStripMenuItem).OwnerItem.Text.Contains("New") Then
                    ' Under a "New" menu, a "Folder" item first creates a folder under the parent
                    ' ID in the Tag. A non-positive result stops the open.
                    If CType(sender, ToolStripMenuItem).Text.Contains("Folder") Then
                        FolderID = modScripts.CreateScriptFolder(CInt(IIf(CType(sender, ToolStripMenuItem).Tag Is Nothing, 0, CType(sender, ToolStripMenuItem).Tag)), False, False)
                        If FolderID <= 0 Then Exit Sub
                    End If
                End If
            Else : Exit Sub
            End If

            ' Existing scripts are checked only when the user lacks ScriptEdit. The row must be
            ' editable by one of the user's classes, or have EditPermission '' or '0,'.
            If Scriptid > 0 AndAlso Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScriptEdit) Then
                Dim tmpTable As String
                If g_UsingPackedScripts Then
                    tmpTable = "lt_scripts"
                Else
                    tmpTable = "scripts"
                End If

                If g_Permissions.User.UserClasses.Count > 1 Then
                    ' Replacing commas chains one FIND_IN_SET per class. Classes {3,5} give
                    ' "FIND_IN_SET('3',EditPermission) OR FIND_IN_SET('5',EditPermission)".
                    objDB.SQLString = "select ScriptID from " + tmpTable + " Where  (FIND_IN_SET('" & IntegerListToCSV(g_Permissions.User.UserClasses).Replace(",", "',EditPermission) OR FIND_IN_SET('") & "',EditPermission) or EditPermission like '' or EditPermission like '0,') AND ScriptID=" & Scriptid
                Else
                    ' With one class the list has no comma, so a single FIND_IN_SET is built
                    ' directly.
                    objDB.SQLString = "select ScriptID from " + tmpTable + " Where  (FIND_IN_SET('" & IntegerListToCSV(g_Permissions.User.UserClasses) & "',EditPermission) or EditPermission like '' or EditPermission like '0,') AND ScriptID=" & Scriptid
                End If

                Dim objScriptId As Integer = objDB.GetValue(objDB.SQLString, "-9999")
                ' Access needs the query to return this very ID and also needs the EditScript
                ' permission. Either failure blocks the window.
                If (objScriptId <> Scriptid) OrElse Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditScript) Then
                    MsgBox("You do not have permission to edit this script.", MsgBoxStyle.Critical)
                    Exit Sub
                End If
            End If

            ' New scripts get the smallest unused number: if "Scripts\New Script 1" is already
            ' open, the key becomes "Scripts\New Script 2".
            If Scriptid = 0 Then
                nodeKey = nodeKey & "\New Script "
                Dim cnt As Integer = 1
                Do While g_OpenWindows.List.ContainsKey(nodeKey & cnt)
                    cnt += 1
                Loop
                nodeKey = nodeKey & cnt
            End If

            If g_OpenWindows.List.ContainsKey(nodeKey) Then
                Dim f As frmScripts = CType(g_OpenWindows.List(nodeKey), frmScripts)
                BringFormToFront(f)
            Else
                ' frmScripts receives Scriptid 0 for a new script, along with the folder chosen
                ' above.
                g_OpenWindows.List.Add(nodeKey, New frmScripts(Scriptid, FolderID))
                Dim f As frmScripts = CType(g_OpenWindows.List(nodeKey), frmScripts)
                SetupWindow(f, nodeKey, False, True, False)
                g_Audit.AuditAction(nodeKey & "-" & f.Text, AuditManager.AuditsAction.FormOpen, Scriptid, objDB, "")
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Uses one fixed key, so while a task window is open, later calls only focus it and the new
    ''' PCID is ignored.
    ''' </summary>
    Friend Sub OpenWindow_Task(ByVal PCID As Integer)
        Const WindowKey = "Schedule Task"

        Try
            If g_OpenWindows.List.ContainsKey(WindowKey) Then
                Dim f As frmTask = CType(g_OpenWindows.List(WindowKey), frmTask)
                BringFormToFront(f)
            Else
                g_OpenWindows.List.Add(WindowKey, New frmTask(PCID))
                Dim f As frmTask = CType(g_OpenWindows.List(WindowKey), frmTask)
                SetupWindow(f, WindowKey, False, True, False)
            End If
        Catch ex As Exception

        End Try
    End Sub

    Friend Sub OpenWindow_DashBoard(ByVal sender As Object, ByVal e As System.EventArgs)
        Const WindowKey = "Dashboard"

        Try
            ' The dashboard needs at least one of the five Tray permissions; without any, the
            ' method returns with no message.
            If Not (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TrayMonitor) Or
                    g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TrayControl) Or
                    g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TrayScripts) Or
                    g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TrayTimeSheet) Or
                    g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TrayTimeClock)) Then
                Exit Sub
            End If

            Dim ht As Hashtable = Nothing
            ' ltWindowEventArgs may carry an Args table whose "MainTab" entry is the index of the
            ' tab to show.
            If TypeOf e Is ltWindowEventArgs Then ht = CType(e, ltWindowEventArgs).Args
            If g_OpenWindows.List.ContainsKey(WindowKey) Then
                Dim f As frmMainDash = CType(g_OpenWindows.List(WindowKey), frmMainDash)
                BringFormToFront(f)
            Else
                g_OpenWindows.List.Add(WindowKey, New frmMainDash())
                Dim f As frmMainDash = CType(g_OpenWindows.List(WindowKey), frmMainDash)
                SetupWindow(f, WindowKey)
                g_Audit.AuditAction(WindowKey & "-" & f.Text, AuditManager.AuditsAction.FormOpen, 0, objDB)
            End If
            ' DoEvents lets pending window messages, including those from the set-up just done,
            ' run before the tab is changed.
            System.Windows.Forms.Application.DoEvents()
            Dim f2 As frmMainDash = DirectCast(g_OpenWindows.List(WindowKey), frmMainDash)
            If Not f2 Is Nothing AndAlso Not ht Is Nothing Then
                Dim d As New frmMainDash.SetTabsDelegate(AddressOf f2.SetTabs)
                ' SetTabs runs through Invoke on the form's thread, with the page at the given
                ' index. For example, MainTab 2 selects the third page.
                f2.Invoke(d, New Object() {f2.tcMain.TabPages(CInt(ht("MainTab"))), Nothing})
            End If

            f2 = Nothing
            ht = Nothing
        Catch ex As Exception
            MessageBox.Show("Could not open Dashboard. Check logs for more details.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogEvent("Error opening Dashboard.  Message: " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Defaults both the user and the slip to 0, which resolves to the current user below.
    ''' </summary>
    Friend Sub OpenWindow_TimeSheet(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenWindow_TimeSheet(sender, e, 0, 0)
    End Sub
    Friend Sub OpenWindow_TimeSheet(ByVal sender As Object, ByVal e As System.EventArgs, ByVal UserID As Integer)
        OpenWindow_TimeSheet(sender, e, UserID, 0)
    End Sub
    ''' <summary>
    ''' The fallback check runs when TimeSheetOpen is missing, or when either TimeSheetOwn or
    ''' TimeSheetOther is missing. In that case TrayTimeSheet alone grants access.
    ''' </summary>
    Friend Sub OpenWindow_TimeSheet(ByVal sender As Object, ByVal e As System.EventArgs, ByVal UserID As Integer, ByVal SlipID As Integer)
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TimeSheetOpen) OrElse
                (Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TimeSheetOwn) OrElse Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TimeSheetOther)) Then
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TrayTimeSheet) Then
                MessageBox.Show("Permission Denied.", [String].Empty, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If
        Const windowKey As String = "Timesheet"

        Dim node As TreeNode = getSelectedNode(sender, e)
        Try
            ' A selected node's Tag overrides the UserID argument. Otherwise a positive SlipID
            ' looks up its owner in TimeSlips, and a remaining 0 means the current user.
            If Not node Is Nothing Then
                UserID = CInt(node.Tag)
            ElseIf SlipID > 0 Then
                UserID = objDB.GetValue("Select UserID from TimeSlips Where TimeSlipID=" & SlipID, "-9999")
            End If

            If UserID = 0 Then UserID = g_Permissions.User.UserID

            Dim frmKey As String
            ' The key is per user, for example "Timesheet\<user name> Time", so each user's
            ' timesheet is a separate window.
            frmKey = String.Format("{0}\{1} Time", windowKey, getUserName(UserID))

            If g_OpenWindows.List.ContainsKey(frmKey) Then
                Dim frm As frmTimeSheet = DirectCast(g_OpenWindows.List(frmKey), frmTimeSheet)
                BringFormToFront(frm)
            Else

                g_OpenWindows.List.Add(frmKey, New frmTimeSheet(UserID, SlipID))
                Dim frm As frmTimeSheet = DirectCast(g_OpenWindows.List(frmKey), frmTimeSheet)
                Dim openForm As Boolean = False
                ' The saved open-state setting is applied only when the timesheet belongs to the
                ' logged-in user.
                If UserID = g_Permissions.User.UserID Then openForm = CBool(objConfig.Windows(windowKey))
                SetupWindow(frm, frmKey, openForm, True, False)
                g_Audit.AuditAction(frmKey & "-" & frm.Text, AuditManager.AuditsAction.FormOpen, UserID, objDB, "")
            End If
        Catch ex As Exception
            MessageBox.Show("Could not open TimeSheet. Check logs for more details.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogEvent("Error opening TimeSheet.  Message: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other openers, an existing log window is focused and then reloaded with the new
    ''' ScriptID through displayData. The key is "ScriptLog\&lt;NodeKey&gt; Logs".
    ''' </summary>
    Friend Sub OpenWindow_ScriptLog(ByVal ScriptID As Integer, ByVal NodeKey As String)
        Try
            NodeKey = String.Format("{0}\{1} Logs", "ScriptLog", NodeKey)

            If g_OpenWindows.List.ContainsKey(NodeKey) Then
                Dim f As frmScriptLog = CType(g_OpenWindows.List(NodeKey), frmScriptLog)
                f.Focus()
                f.displayData(ScriptID)
            Else
                g_OpenWindows.List.Add(NodeKey, New frmScriptLog(ScriptID))
                Dim f As frmScriptLog = CType(g_OpenWindows.List(NodeKey), frmScriptLog)
                SetupWindow(f, NodeKey, False, True, False)
            End If
        Catch ex As Exception
            MessageBox.Show("Could not open ScriptLog. Check logs for more details.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            LogEvent("Error opening ScriptLog.  Message: " & ex.Message)
        End Try
    End Sub

#End Region
End Class
