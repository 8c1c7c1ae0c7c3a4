' Turns mouse-up events on the main form's navigation tree into actions. A repeated left click on
' the same node opens the window chosen by the node's root category, depth, text, image index or
' tag, while other left clicks only record click state. The node comes from modMain.m_SaVedNode
' when that is set, otherwise from the tree's selection. Click state lives in the form fields
' TreeLeftClick, TreeLastClick and TreeLabelEdit and the timer tmrTreeClick, which this method
' reads and sets across successive calls. Nodes that match no specific rule jump to the done
' label, and any exception is logged instead of leaving the event handler.
Imports System.Deployment.Application
Imports System.Runtime.InteropServices
Imports EvvaLin.Interfaces
Imports MireVia.Localization
Imports System.Security.Permissions
Imports System.Threading
Imports DevExpress.XtraPrinting.Native
Imports DevExpress.XtraBars.Customization
Imports LTServiceTools = EvvaLin.Library.ServiceTools
Imports EvvaLin.ControlCenter
Imports EvvaLin.Data
Imports EvvaLinCommon
Imports EvvaLin.Interfaces.Localization
Imports System.Diagnostics.CodeAnalysis
Imports EvvaLinCommon.PermissionsManager
Imports EvvaLin.Library
Imports DevExpress.XtraBars.Docking
Imports MireVia.Docking
Imports DPLAccess

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the tree's MouseUp event. The sender is cast straight to TreeView, so any other
    ''' sender ends in the logging Catch.
    ''' </summary>
    Private Sub treeMain_MouseUP(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles treeMain.MouseUp
        Try
            Dim ClickedTree As TreeView = CType(sender, TreeView)
            Dim ClickedNode As TreeNode
            ' A node stored in m_SaVedNode takes priority over the current selection, so code that
            ' sets it decides which node this click acts on.
            If modMain.m_SaVedNode Is Nothing Then
                ClickedNode = ClickedTree.SelectedNode
            Else
                ClickedNode = modMain.m_SaVedNode
            End If
            If ClickedNode Is Nothing Then Exit Sub
            ' A node that has been removed from its tree has no TreeView, so the method stops
            ' before any FullPath or Parent lookups run on it.
            If ClickedNode.TreeView Is Nothing Then Exit Sub
            Dim FullPath As String = ClickedNode.FullPath
            ' PathSplit(0) is the root node's text, and the Select below uses it to pick the
            ' category; e.g. the path "Clients\North\Office" gives "Clients".
            Dim PathSplit() As String = Split(FullPath, "\")
            treeMain.Cursor = Cursors.Default
            Dim NodeDepth As Integer = 0
            ' For one category the cases test the node's own text at depth 2, its Parent at depth
            ' 3 and its Parent.Parent at depth 4, so each step in depth is one more level below
            ' the root.
            NodeDepth = modMainHelper.NodeDepth(FullPath)
            Dim input As String = PathSplit(0)
            If e IsNot Nothing Then
                ' A click more than 15 pixels left of the label, on a node that has children,
                ' counts as a click on the expand area and is ignored, so expanding or collapsing
                ' opens no window.
                If e.X < ClickedNode.Bounds.X - 15 AndAlso ClickedNode.GetNodeCount(False) > 0 Then
                    Return
                End If
            End If
            ' Only the left button is handled; other buttons leave all click state unchanged.
            Select Case e.Button
                Case MouseButtons.Left
                    LastClick = Now
                    If ClickedNode Is Nothing Then Exit Sub
                    ' Three-way click state. A path equal to TreeLeftClick means this node was
                    ' already clicked, so its action runs. A path equal only to TreeLastClick sets
                    ' up label editing, and anything else is a first click that just records the
                    ' path. E.g. a first click on "Operations\Search" sets both fields to that
                    ' path, so the next click on the same node takes this branch and opens the
                    ' search window.
                    If ClickedNode.FullPath = TreeLeftClick Then
                        ' TreeLastClick is cleared but TreeLeftClick is kept, so a further click
                        ' on the same node opens its window again rather than starting a label
                        ' edit.
                        TreeLastClick = ""
                        Select Case input
                            ' The branded root matches either the fixed title or
                            ' objConfig.Branding(2). Its depth-2 children are recognised by
                            ' comparing with the text of the first and second children of the
                            ' tree's first root, so those two positions decide which action runs.
                            Case "EvvaLin Control Center", CStr(objConfig.Branding(2))
                                Select Case NodeDepth
                                    Case 2
                                        Select Case ClickedNode.Text
                                            Case ClickedTree.Nodes(0).Nodes(0).Text
                                                Dim strCategoryName As String
                                                strCategoryName = ClickedNode.FullPath
                                                ' The first child opens help keyed by this form's
                                                ' name.
                                                Call modUtil.OpenHelp(Me.Name)
                                            Case ClickedTree.Nodes(0).Nodes(1).Text
                                                Dim strCategoryName As String
                                                strCategoryName = ClickedNode.FullPath
                                                ' The second child opens the options window with the
                                                ' node's full path.
                                                Call OpenWindow_Options(strCategoryName)
                                            Case Else
                                                GoTo done
                                        End Select
                                    Case Else
                                        GoTo done
                                End Select
                            ' Root names are compared with FormLocalizer strings, so matching
                            ' follows the current UI language rather than fixed text.
                            Case FormLocalizer.GetString("Global.Operations")
                                Select Case NodeDepth
                                    Case 2 ' Expected Level
                                        Select Case ClickedNode.Text
                                            Case FormLocalizer.GetString("Global.Search")
                                                Call OpenWindow_Search("")
                                            Case FormLocalizer.GetString("Global.Alerts")
                                                Call OpenWindow_Alerts(sender, e)
                                            Case FormLocalizer.GetString("Global.Dashboard")
                                                Call OpenWindow_DashBoard(sender, e)
                                            Case FormLocalizer.GetString("Global.TechCenter")
                                                Call OpenWindow_userdash()
                                            Case FormLocalizer.GetString("Global.QuoteRequests")
                                                Call OpenWindow_Quotes(sender, e)
                                            Case FormLocalizer.GetString("Global.PartsOnOrder")
                                                Call OpenWindow_Parts(sender, e)
                                            Case FormLocalizer.GetString("Global.Timesheet")
                                                Call OpenWindow_TimeSheet(Nothing, Nothing, g_Permissions.User.UserID)
                                            Case FormLocalizer.GetString("Global.Tickets")
                                                Call OpenWindow_Tickets(Nothing, Nothing, g_Permissions.User.UserID)
                                            Case FormLocalizer.GetString("Global.ScheduledScripts")
                                                Call OpenWindow_ScheduledCommands(sender, e)
                                            ' Dataviews and Links match here but do nothing at
                                            ' depth 2. Because the case matched, the done fallback
                                            ' is skipped as well.
                                            Case FormLocalizer.GetString("Global.Dataviews")
                                            Case FormLocalizer.GetString("Global.Links")
                                            Case FormLocalizer.GetString("Global.RouterList")
                                                ' RouterList hands the node's own text to the config
                                                ' window.
                                                Call OpenWindow_Config(ClickedNode.Text)
                                            Case Else
                                                GoTo done
                                        End Select
                                    Case 3 ' Expected Level
                                        Select Case ClickedNode.Parent.Text
                                            Case FormLocalizer.GetString("Global.Links")
                                                ' At depth 3 under Links only leaf nodes open a
                                                ' link, with the tag passed as a string. A folder
                                                ' with children does nothing and does not reach the
                                                ' fallback either.
                                                If ClickedNode.GetNodeCount(False) = 0 Then
                                                    Call objFrmMain.OpenWindow_Link(CStr(ClickedNode.Tag), Nothing, False)
                                                End If
                                            Case Else
                                                GoTo done
                                        End Select
                                    Case 4
                                        ' At depth 4 the grandparent decides, and the link opens
                                        ' without any child-count check.
                                        Select Case ClickedNode.Parent.Parent.Text
                                            Case FormLocalizer.GetString("Global.Links")
                                                Call objFrmMain.OpenWindow_Link(CStr(ClickedNode.Tag), Nothing, False)
                                            Case Else
                                                GoTo done
                                        End Select
                                    Case Else
                                        GoTo done
                                End Select
                            Case FormLocalizer.GetString("Global.Admin")
                                Select Case NodeDepth
                                    Case 3
                                        ' Admin sections are told apart by the parent's position
                                        ' among its siblings, not by text, so reordering the Admin
                                        ' subtree changes which window each node opens. E.g. a
                                        ' depth-3 node whose parent has Index 2 opens the schedule
                                        ' window.
                                        Select Case ClickedNode.Parent.Index
                                            Case 0
                                                ' In the first Admin section only a leaf with image
                                                ' index 15 opens the users window; other nodes there
                                                ' do nothing.
                                                If ClickedNode.ImageIndex = 15 AndAlso ClickedNode.Nodes.Count = 0 Then
                                                    Dim strCategoryName As String
                                                    strCategoryName = ClickedNode.FullPath
                                                    Call OpenWindow_Users(sender, e)
                                                End If
                                            Case 1
                                                Call OpenWindow_DistributedApps(sender, e)
                                            Case 2
                                                Call OpenWindow_Schedule(sender, e, 0)
                                            Case 3
                                                ' The report manager opens only for leaf nodes; a
                                                ' node with children is ignored.
                                                If ClickedNode.Nodes.Count = 0 Then
                                                    Call OpenWindow_ReportManager(sender, e)
                                                End If
                                            Case 4
                                                Call OpenWindow_CustomCommands(sender, e)
                                            Case 5
                                                Call OpenWindow_Templates(sender, e)
                                            Case Else
                                                GoTo done
                                        End Select
                                    Case 4
                                        ' At depth 4 the grandparent's index is used, and only
                                        ' sections 0 and 3 have handlers; other sections go to the
                                        ' fallback.
                                        Select Case ClickedNode.Parent.Parent.Index
                                            Case 0
                                                Call OpenWindow_Users(sender, e)
                                            Case 3
                                                Call OpenWindow_ReportManager(sender, e)
                                            Case Else
                                                GoTo done
                                        End Select
                                    Case Else
                                        GoTo done
                                End Select
                            Case FormLocalizer.GetString("Global.Alerts")
                                ' Any node under the Alerts root opens the alerts window, whatever
                                ' its depth.
                                Call OpenWindow_Alerts(sender, e)
                            Case FormLocalizer.GetString("Global.Scripts")
                                ' Script nodes are told apart by image index. A leaf with 63 opens
                                ' the script, 95 opens a data view for the tag's ID and 96 one
                                ' with a zero ID; both data views need TreeClickOpens permission.
                                ' Nodes matching none of these do nothing and skip the fallback.
                                ' And evaluates both sides.
                                If ClickedNode.Nodes.Count = 0 And ClickedNode.ImageIndex = 63 Then
                                    Call OpenWindow_Script(sender, e)
                                ElseIf ClickedNode.ImageIndex = 95 Then
                                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TreeClickOpens) Then
                                        Call OpenWindow_DataView(499, 5, CInt(ClickedNode.Tag), "Dataview Main", "", False)
                                    End If
                                ElseIf ClickedNode.ImageIndex = 96 Then
                                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.TreeClickOpens) Then
                                        Call OpenWindow_DataView(499, 0, 0, "Dataview Main", "", False)
                                    End If
                                End If
                            Case FormLocalizer.GetString("Global.ScheduledScripts")
                                Call OpenWindow_ScheduledCommands(sender, e)
                            Case FormLocalizer.GetString("Global.Contacts")
                                Select Case NodeDepth
                                    Case 2
                                        ' The Contacts root acts only at depth 2.
                                        Call OpenWindow_Contacts(sender, e)
                                    Case Else
                                        GoTo done
                                End Select
                            Case FormLocalizer.GetString("Global.Clients")
                                Select Case NodeDepth
                                    Case 2
                                        Dim strClientName As String
                                        strClientName = ClickedNode.FullPath
                                        Call OpenWindow_Clients(sender, e)
                                    Case 3
                                        ' A depth-3 client child whose text starts with the
                                        ' Contacts label goes to the fallback instead of opening a
                                        ' location.
                                        If ClickedNode.Text.StartsWith(FormLocalizer.GetString("Global.Contacts")) Then GoTo done
                                        Dim l_Location As String = ClickedNode.FullPath
                                        Call OpenWindow_Location(sender, e)
                                    Case 4
                                        ' Depth 4 is decided by prefixes. StartsWith accepts
                                        ' labels with extra trailing text, while the Bookmarks
                                        ' parent test at depth 5 needs an exact match. Children of
                                        ' a Contacts folder open contacts, a Bookmarks node does
                                        ' nothing, Network and RetiredAssets folders fall back,
                                        ' and every other node opens the computer window.
                                        If ClickedNode.Parent.Text.StartsWith(FormLocalizer.GetString("Global.Contacts")) Then
                                            Call OpenWindow_Contacts(sender, e)
                                        ElseIf ClickedNode.Text.StartsWith(FormLocalizer.GetString("Global.Bookmarks")) Then
                                        ElseIf ClickedNode.Text.StartsWith(FormLocalizer.GetString("Global.Network")) OrElse ClickedNode.Text.StartsWith(FormLocalizer.GetString("Global.RetiredAssets")) Then
                                            GoTo done
                                        Else
                                            Dim strComputerName As String = ClickedNode.FullPath
                                            Call OpenWindow_Computer(sender, e)
                                        End If
                                    Case 5
                                        If ClickedNode.Parent.Text.StartsWith(FormLocalizer.GetString("Global.Network")) Then
                                            Call OpenWindow_NetDevice(sender, e)
                                        ElseIf ClickedNode.Parent.Text.StartsWith(FormLocalizer.GetString("Global.RetiredAssets")) Then
                                            Call OpenWindow_Asset(sender, e)
                                        ElseIf ClickedNode.Parent.Text = FormLocalizer.GetString("Global.Bookmarks") Then
                                            ' The tag is converted with Val and CLng before it is
                                            ' put into the query, so a tag of "17" gives "...
                                            ' WHERE BookmarkId = 17". "-9999" is passed to
                                            ' GetValue as its second argument.
                                            Dim eTypeString As String = objDB.GetValue("SELECT BookmarkType FROM locationbookmarks WHERE BookmarkId = " & CLng(Val(ClickedNode.Tag.ToString())), "-9999")
                                            If eTypeString.Length > 0 Then
                                                ' The returned text is converted with CInt, and only
                                                ' bookmark type 1 triggers an action; other types do
                                                ' nothing.
                                                Select Case CInt(eTypeString)
                                                    Case 1
                                                        ExecuteActionForBookmark(CInt(ClickedNode.Tag.ToString()), objDB)
                                                End Select
                                            End If
                                        ElseIf ClickedNode.Text = FormLocalizer.GetString("Global.Alerts") Then
                                            Call OpenWindow_Alerts(sender, e)
                                        ElseIf ClickedNode.Text = FormLocalizer.GetString("Global.History") Then
                                            Call OpenWindow_History(sender, e)
                                        ElseIf ClickedNode.Text = FormLocalizer.GetString("Global.ScheduledScripts") Then
                                            Call OpenWindow_ScheduledCommands(sender, e)
                                        ElseIf ClickedNode.Text = FormLocalizer.GetString("Global.Monitors") Then
                                            Call OpenWindow_ViewAgents(sender, e)
                                        Else
                                            GoTo done
                                        End If
                                    Case 6
                                        ' At depth 6 only entries directly under Monitors open an
                                        ' agent window.
                                        If ClickedNode.Parent.Text = FormLocalizer.GetString("Global.Monitors") Then
                                            Call OpenWindow_Agent(sender, e)
                                        Else
                                            GoTo done
                                        End If
                                    Case Else
                                        GoTo done
                                End Select
                            Case FormLocalizer.GetString("Global.Groups")
                                ' Groups act at any depth below the root; the root itself goes to
                                ' the fallback.
                                If NodeDepth > 1 Then
                                    ' This set of image indexes marks group nodes. The label-edit
                                    ' check below uses the same set, so both lists must change
                                    ' together.
                                    If ClickedNode.ImageIndex = 37 _
                                        OrElse ClickedNode.ImageIndex = 30 _
                                        OrElse ClickedNode.ImageIndex = 31 _
                                        OrElse ClickedNode.ImageIndex = 166 _
                                        OrElse ClickedNode.ImageIndex = 167 _
                                        OrElse ClickedNode.ImageIndex = 168 Then
                                        If ClickedNode.Tag IsNot Nothing Then
                                            ' GroupShortcut maps a group's tag ID to a shortcut
                                            ' string. Without Shift a group that has a shortcut
                                            ' opens its target instead of itself. A negative key
                                            ' state is taken as Shift held and opens the group
                                            ' window.
                                            If objCache.GroupShortcut.ContainsKey(CInt(ClickedNode.Tag)) Then
                                                If LibWrap.GetAsyncKeyState(Keys.ShiftKey) < 0 Then
                                                    Call OpenWindow_Group(sender, e)
                                                Else
                                                    Call ShowTipToUser("TreeSyncGroupClick", My.Resources.tipTreeSyncGroupClick)

                                                    ' The first character picks the target type and the
                                                    ' rest is the ID. E.g. "142" opens clients with ID
                                                    ' 42, "27" opens a location with ID 7, and any other
                                                    ' leading character opens the group. An empty string
                                                    ' makes Substring throw, which the outer Catch logs.
                                                    Dim item As String = objCache.GroupShortcut.Item(CInt(ClickedNode.Tag)).ToString

                                                    Select Case item.Substring(0, 1)
                                                        Case "1"
                                                            Call OpenWindow_Clients(Nothing, Nothing, CInt(item.Substring(1)))
                                                        Case "2"
                                                            Call OpenWindow_Location(Nothing, Nothing, CInt(item.Substring(1)))
                                                        Case Else
                                                            Call OpenWindow_Group(sender, e)
                                                    End Select
                                                End If
                                            Else
                                                Call OpenWindow_Group(sender, e)
                                            End If
                                        End If
                                    ElseIf modEnums.ImageIsComputer(ClickedNode.ImageIndex) Then
                                        Call OpenWindow_Computer(sender, e)
                                    ElseIf modEnums.ImageIsNetworkDevice(ClickedNode.ImageIndex) Then
                                        Call OpenWindow_NetDevice(sender, e)
                                    ElseIf modEnums.ImageIsContact(ClickedNode.ImageIndex) Then
                                        ' The contacts window receives the tag as an integer ID.
                                        Call OpenWindow_Contacts(sender, e, CInt(ClickedNode.Tag))
                                    End If
                                Else
                                    GoTo done
                                End If
                            Case FormLocalizer.GetString("Global.Searches")
                                ' These images open a search on the tag prefixed with "*", e.g.
                                ' tag "12" gives "*12". Image 100 matches but does nothing.
                                If ClickedNode.ImageIndex = 191 _
                                    OrElse ClickedNode.ImageIndex = 192 _
                                    OrElse ClickedNode.ImageIndex = 193 _
                                    OrElse ClickedNode.ImageIndex = 195 Then
                                    Call OpenWindow_Search("*" & ClickedNode.Tag.ToString)
                                ElseIf ClickedNode.ImageIndex = 100 Then
                                Else
                                    GoTo done
                                End If
                            ' This root name is the fixed text "Tickets - " plus the configured
                            ' username, not a localized string. Only leaf nodes open a ticket.
                            Case "Tickets - " & objConfig.Username
                                If ClickedNode.Nodes.Count = 0 Then
                                    Call OpenWindow_Ticket(sender, e)
                                Else
                                    GoTo done
                                End If
                            Case Else
                                GoTo done
                        End Select
                        ' Every matched case returns here, so the fallback runs only when reached
                        ' by GoTo done.
                        Exit Sub
done:
                        ' Fallback opens a data view only when the tag is numeric and above zero;
                        ' e.g. "8" opens one, while "0" or "abc" do nothing. IsNumeric is checked
                        ' first so CInt does not fail on text.
                        If ClickedNode.Tag IsNot Nothing Then
                            If IsNumeric(ClickedNode.Tag) Then
                                If CInt(ClickedNode.Tag) > 0 Then
                                    Call OpenWindow_DataView(sender, e)
                                End If
                            End If
                        End If
                    ElseIf ClickedNode.FullPath = TreeLastClick Then

                        ' Decides whether this node's name may be edited, and the first matching
                        ' condition wins. Where the text ends with "(tag)", that suffix is removed
                        ' first so the editor starts from the bare name. E.g. text "Servers (12)"
                        ' with tag 12 becomes "Servers". Replace removes every occurrence of
                        ' "(12)", not only the trailing one.
                        Try
                            Dim strTreeElementParent As String = ClickedNode.FullPath
                            If strTreeElementParent.StartsWith(FormLocalizer.GetString("Global.Groups") & "\") AndAlso (ClickedNode.ImageIndex = 37 Or ClickedNode.ImageIndex = 30 Or ClickedNode.ImageIndex = 31 Or ClickedNode.ImageIndex = 166 Or ClickedNode.ImageIndex = 167 Or ClickedNode.ImageIndex = 168) AndAlso ClickedNode.Tag IsNot Nothing Then ' MAKE SURE WE'RE NOT ON, TREEVIEW
                                ' If the tag is Nothing, Tag.ToString throws and the empty Catch
                                ' skips enabling the edit.
                                If ClickedNode.Text.EndsWith("(" & ClickedNode.Tag.ToString & ")") Then ClickedNode.Text = ClickedNode.Text.Replace("(" & ClickedNode.Tag.ToString & ")", "").Trim
                                TreeLabelEdit = True
                            ElseIf strTreeElementParent.StartsWith(FormLocalizer.GetString("Global.Searches") & "\") And ClickedNode.ImageIndex = 100 Then
                                If ClickedNode.Text.EndsWith("(" & ClickedNode.Tag.ToString & ")") Then ClickedNode.Text = ClickedNode.Text.Replace("(" & ClickedNode.Tag.ToString & ")", "").Trim
                                TreeLabelEdit = True
                            ElseIf strTreeElementParent.StartsWith(FormLocalizer.GetString("Global.Scripts") & "\") Then
                                If ClickedNode.Text.EndsWith("(" & ClickedNode.Tag.ToString & ")") Then ClickedNode.Text = ClickedNode.Text.Replace("(" & ClickedNode.Tag.ToString & ")", "").Trim
                                TreeLabelEdit = True
                            ElseIf ClickedNode.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Admin", "Global.Users")) AndAlso ClickedNode.ImageIndex = 93 Then
                                If ClickedNode.Text.EndsWith("(" & ClickedNode.Tag.ToString & ")") Then ClickedNode.Text = ClickedNode.Text.Replace("(" & ClickedNode.Tag.ToString & ")", "").Trim
                                TreeLabelEdit = True
                            ElseIf ClickedNode.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Admin", "Global.Reports")) AndAlso ClickedNode.ImageIndex = 106 Then
                                TreeLabelEdit = True
                            ElseIf ClickedNode.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Admin", "Global.ToolsAndTweaks")) AndAlso NodeDepth = 3 Then
                                TreeLabelEdit = True
                            ElseIf ClickedNode.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Admin", "Global.Templates")) AndAlso NodeDepth = 3 Then
                                TreeLabelEdit = True
                            ElseIf ClickedNode.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Admin", "Global.Schedules")) AndAlso NodeDepth = 3 Then
                                TreeLabelEdit = True
                            ElseIf ClickedNode.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Admin", "Global.CustomCommands")) AndAlso NodeDepth = 3 Then
                                TreeLabelEdit = True
                            ElseIf ClickedNode.FullPath.StartsWith(FormLocalizer.GetString("Global.Searches")) AndAlso NodeDepth > 1 Then
                                If ClickedNode.Text.EndsWith("(" & ClickedNode.Tag.ToString & ")") Then ClickedNode.Text = ClickedNode.Text.Replace("(" & ClickedNode.Tag.ToString & ")", "").Trim
                                TreeLabelEdit = True
                            ElseIf ClickedNode.FullPath.StartsWith(FormLocalizer.GetString("Global.Clients") & "\") AndAlso NodeDepth = 2 Then
                                If ClickedNode.Text.EndsWith("(" & ClickedNode.Tag.ToString & ")") Then ClickedNode.Text = ClickedNode.Text.Replace("(" & ClickedNode.Tag.ToString & ")", "").Trim
                                TreeLabelEdit = True
                            ElseIf ClickedNode.FullPath.StartsWith(FormLocalizer.GetString("Global.Clients") & "\") AndAlso NodeDepth = 3 AndAlso ClickedNode.Text <> FormLocalizer.GetString("Global.Contacts") Then
                                If ClickedNode.Text.EndsWith("(" & ClickedNode.Tag.ToString & ")") Then ClickedNode.Text = ClickedNode.Text.Replace("(" & ClickedNode.Tag.ToString & ")", "").Trim
                                TreeLabelEdit = True
                            ElseIf ClickedNode.FullPath.StartsWith(FormLocalizer.GetString("Global.Clients") & "\") AndAlso NodeDepth = 6 AndAlso ClickedNode.Parent.Text = FormLocalizer.GetString("Global.Monitors") Then
                                If ClickedNode.Text.EndsWith("(" & ClickedNode.Tag.ToString & ")") Then ClickedNode.Text = ClickedNode.Text.Replace("(" & ClickedNode.Tag.ToString & ")", "").Trim
                                TreeLabelEdit = True
                            End If
                        Catch ex As Exception
                        End Try
                        ' Errors above only abandon the edit setup, and these state updates still
                        ' run. The path becomes TreeLeftClick and TreeLastClick is cleared, so the
                        ' next click on this node takes the opening branch, and the timer is
                        ' started again.
                        TreeLastClick = ""
                        TreeLeftClick = ClickedNode.FullPath
                        tmrTreeClick.Enabled = True
                    Else
                        ' First click on a node: editing is turned off, both fields hold this path
                        ' so a second click opens its window, and the timer is started.
                        TreeLabelEdit = False
                        TreeLeftClick = ClickedNode.FullPath
                        TreeLastClick = TreeLeftClick
                        tmrTreeClick.Enabled = True
                    End If
            End Select

        Catch ex As Exception

            ' Any failure in the handler is logged here instead of being raised to the tree's
            ' event dispatcher.
            g_Logger.LogEventHandler("None", ex)

        End Try
    End Sub

End Class
