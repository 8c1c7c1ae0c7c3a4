' Fills the main tree only when a node is selected, and handles hover tooltips and shift-click
' multi-selection of tree nodes. treeMain_AfterSelect picks a branch from the node's root text and
' depth. Expandable nodes carry a single "HOLDER" child until a fill routine such as
' FillMonitorNode replaces it with real children. Tooltips come from objCache.TreeTips, keyed by
' the node's integer Tag plus a fraction that differs by node kind (.1, .2, .3, .4). Shift-click
' selection is kept in the shared g_SelectedComputers list, mirrored by a LightBlue back colour.
' treeMain_MouseDown stores the clicked node in m_SaVedNode, selects it, and either sets TreeDub
' or builds the context menu.
Imports System.Net.Mail
Imports System.Text
Imports ZedGraph
Imports MireVia.BlockingTasksTypes.BlockingTasksInstances
Imports NordeLix
Imports System.Security
Imports MireVia.LibWrap
Imports DevExpress.XtraCharts
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraGauges.Core.Model
Imports DevExpress.XtraGauges.Core.Drawing
Imports DevExpress.XtraGauges.Win.Gauges.Circular

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Populate Tree Nodes"

#Region "Monitors Node"

    ''' <summary>
    ''' Replaces TargetNode's children with one node per active agent of the computer, matched on
    ''' either computerid or IDField. It is called from AfterSelect when the Monitors node still
    ''' holds its "HOLDER" placeholder.
    ''' </summary>
    Public Sub FillMonitorNode(ByVal TargetNode As TreeNode, ByVal ComputerID As Integer)
        Dim objTree As ArrayList
        Dim objMonsTable As DataSet
        Try
            objFrmMain.Cursor = Cursors.WaitCursor
            TargetNode.Nodes.Clear()
            objTree = New ArrayList

            ' The sort key is 2 for failing agents, 1 for warning agents and 0 otherwise, sorted
            ' descending and then by name. So an agent with FailCount 3 lists before one with only
            ' WarningCount 1. GroupID is 0 when the left join finds no GroupAgentsControl row.
            objMonsTable = objDB.ExecuteDataTable("select agents.Name as AgentName, agents.AgentID,agents.CheckAction,agents.ComputerID,agents.FailCount,Agents.WarningCount,IFNULL(GroupAgentsControl.AgentID,0) as GroupID From agents left join GroupAgentsControl Using(AgentID) where (Agents.computerid=" & ComputerID & " or Agents.IDField='" & ComputerID & "') And agents.CheckAction>0 AND agents.DeviceId = 0 order BY IF(Agents.FailCount>0,2,IF(agents.warningcount>0,1,0)) DESC,Agents.Name")

            ' With no rows the node stays cleared with no placeholder, so later selections see
            ' zero children and do not query again.
            If objMonsTable IsNot Nothing AndAlso objMonsTable.Tables(0).Rows.Count > 0 Then

                Dim sTemp As String
                Dim objSubNodeDetail As TreeNode
                Dim objNodeRow As DataRow
                For Each objNodeRow In objMonsTable.Tables(0).Rows
                    ' Errors are swallowed per row, so one bad row is skipped while the rest still
                    ' load.
                    Try
                        sTemp = ReplaceBackslashInNodeName(objNodeRow.Item("AgentName").ToString())

                        If (bShowIDs) Then objSubNodeDetail = New TreeNode((sTemp & IIf(CInt(objNodeRow.Item("GroupID")) > 0, "*", "").ToString + " (") & objNodeRow.Item("AgentID").ToString() & ")") _
                            Else objSubNodeDetail = New TreeNode(sTemp + IIf(CInt(objNodeRow.Item("GroupID")) > 0, "*", "").ToString)


                        With objSubNodeDetail
                            ' Tag holds the AgentID, the same key the node is cached under below.
                            .Tag = objNodeRow.Item("AgentID")
                            .ImageIndex = 36
                            .SelectedImageIndex = 36

                            ' A failing agent takes the fail colour even if it also has warnings.
                            ' Agents with neither keep the default colour.
                            If CInt(objNodeRow.Item("FailCount")) > 0 Then
                                .ForeColor = Color.FromArgb(objConfig.Colors("AgentFail"))
                            ElseIf CInt(objNodeRow.Item("WarningCount")) > 0 Then
                                .ForeColor = Color.FromArgb(objConfig.Colors("AlertWarning"))
                            End If

                        End With

                        objTree.Add(objSubNodeDetail)
                        ' Registers the node in objCache under its AgentID as an Agents node.
                        objCache.AddNode(CInt(objNodeRow.Item("AgentID")), clsCache.NodeType.Agents, objSubNodeDetail)

                    Catch

                    End Try
                Next objNodeRow

                Try
                    objMonsTable.Dispose()
                Catch
                End Try

                'Add the entire arraylist back in.
                Dim objTemp(objTree.Count - 1) As TreeNode
                ' Nodes are gathered in the list first and then added with one AddRange call
                ' instead of one Add per row.
                objTree.CopyTo(objTemp, 0)
                TargetNode.Nodes.AddRange(objTemp)

                ' The setting defaults to "False", so the node stays collapsed unless
                ' TreeAutoExpand is configured true.
                If CBool(objConfig.Prop("TreeAutoExpand", "False")) Then TargetNode.Expand()

            End If
        Catch ex As Exception
            g_Logger.LogEventHandler("FillMonitorNode", ex)
            ' If loading failed and left no children, a "HOLDER" node is restored so the next
            ' selection tries to fill again.
            If TargetNode.Nodes.Count = 0 Then TargetNode.Nodes.Add("HOLDER")
        End Try
        ' Placed after the Try block so the cursor is reset both on success and after a logged
        ' failure.
        objFrmMain.Cursor = Cursors.Default
    End Sub

#End Region

#End Region


    ''' <summary>
    ''' FullPath uses "\" as its separator and NodeDepth counts levels from it, so a backslash in a
    ''' name would add a false level. Nothing or "" returns "".
    ''' </summary>
    Private Function ReplaceBackslashInNodeName(ByVal name As String) As String
        If (name Is Nothing) Then Return ""
        If (name = "") Then Return ""
        Return name.Replace("\", "/")
    End Function

    ''' <summary>
    ''' Dispatches on path root and depth. Under Clients it shows tooltips or fills Network,
    ''' Bookmarks, Monitors, RetiredAssets, Contacts and location nodes on demand. Under Groups it
    ''' handles multi-select and group filling. Searches is ignored, and anything else clears the
    ''' tooltip.
    ''' </summary>
    Private Sub treeMain_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles treeMain.AfterSelect
        Try
            If e.Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Clients") & "\") Then
                ' Depth-5 children of a Network node get their tooltip under key Tag + 0.2.
                If NodeDepth(e.Node.FullPath) = 5 AndAlso e.Node.Parent.Text.StartsWith(FormLocalizer.GetString("Global.Network")) AndAlso CBool(objConfig.Windows("ShowToolTips")) Then
                    Dim mpt As Point = e.Node.TreeView.PointToClient(MousePosition)
                    ' The tooltip is kept only when the mouse is within 18 px left to 5 px right
                    ' of the node's text start. Example: with Bounds.X 100, X from 82 to 105 shows
                    ' it, while 80 or 110 clears it and returns.
                    If (mpt.X < e.Node.Bounds.X - 18) OrElse (mpt.X > e.Node.Bounds.X + 5) Then
                        tTip.SetToolTip(treeMain, "")
                        Exit Sub
                    End If
                    ' CInt(Tag) + 0.2 is a Double, so Tag 42 looks up key 42.2.
                    If (objCache.TreeTips.ContainsKey(CInt(e.Node.Tag) + 0.2)) Then
                        tTip.SetToolTip(treeMain, objCache.TreeTips(CInt(e.Node.Tag) + 0.2).ToString)
                        tTip.ToolTipTitle = e.Node.Text
                    Else
                        tTip.SetToolTip(treeMain, "")
                    End If
                ElseIf NodeDepth(e.Node.FullPath) = 5 AndAlso e.Node.Parent.Text.StartsWith(FormLocalizer.GetString("Global.RetiredAssets")) AndAlso CBool(objConfig.Windows("ShowToolTips")) Then
                    Dim mpt As Point = e.Node.TreeView.PointToClient(MousePosition)
                    If (mpt.X < e.Node.Bounds.X - 18) OrElse (mpt.X > e.Node.Bounds.X + 5) Then
                        tTip.SetToolTip(treeMain, "")
                        Exit Sub
                    End If
                    If CBool(objConfig.Windows("ShowToolTips")) Then

                        ' Retired-asset children use the .3 key offset.
                        If (objCache.TreeTips.ContainsKey(CInt(e.Node.Tag) + 0.3)) Then
                            tTip.SetToolTip(treeMain, objCache.TreeTips(CInt(e.Node.Tag) + 0.3).ToString)
                            tTip.ToolTipTitle = e.Node.Text
                        Else
                            tTip.SetToolTip(treeMain, "")
                        End If
                    End If
                ElseIf NodeDepth(e.Node.FullPath) = 4 AndAlso e.Node.Text.StartsWith(FormLocalizer.GetString("Global.Network")) Then
                    ShowTipToUser("TreeNetwork", My.Resources.tipTreeNetwork)
                    If (e.Node.Nodes.Count > 0) Then
                        If e.Node.Nodes.Item(0).Text = "HOLDER" Then
                            ' The Network node's parent Tag is passed as the computer ID.
                            FillNetworkDevices(e.Node, CInt(e.Node.Parent.Tag))
                        End If
                    End If

                ElseIf NodeDepth(e.Node.FullPath) = 4 AndAlso e.Node.Text.StartsWith(FormLocalizer.GetString("Global.Bookmarks")) Then
                    If (e.Node.Nodes.Count > 0) Then
                        If e.Node.Nodes.Item(0).Text = "HOLDER" Then
                            ReloadBookmarksTreeNode(e.Node)
                        End If
                    End If

                ElseIf NodeDepth(e.Node.FullPath) = 5 AndAlso e.Node.Text.StartsWith(FormLocalizer.GetString("Global.Monitors")) Then
                    ShowTipToUser("TreeMonitors", My.Resources.tipTreeMonitor)
                    If (e.Node.Nodes.Count > 0) Then
                        If e.Node.Nodes.Item(0).Text = "HOLDER" Then
                            ' The Monitors node sits one level deeper, and its parent's Tag is
                            ' passed as the ComputerID to FillMonitorNode.
                            FillMonitorNode(e.Node, CInt(e.Node.Parent.Tag))
                        End If
                    End If
                ElseIf NodeDepth(e.Node.FullPath) = 4 AndAlso e.Node.Text.StartsWith(FormLocalizer.GetString("Global.RetiredAssets")) Then
                    ShowTipToUser("TreeAssets", My.Resources.tipTreeAsset)
                    If (e.Node.Nodes.Count > 0) Then
                        If e.Node.Nodes.Item(0).Text = "HOLDER" Then
                            FillRetiredNode(e.Node, CInt(e.Node.Parent.Tag))
                        End If
                    End If
                ElseIf NodeDepth(e.Node.FullPath) = 4 AndAlso Not e.Node.Parent.Text.StartsWith(FormLocalizer.GetString("Global.Bookmarks")) AndAlso Not e.Node.Parent.Text.StartsWith(FormLocalizer.GetString("Global.Network")) AndAlso Not e.Node.Parent.Text.StartsWith(FormLocalizer.GetString("Global.RetiredAssets")) Then
                    ' Depth-4 nodes whose parent is not Bookmarks, Network or RetiredAssets are
                    ' treated as computer nodes: a tooltip with the .1 offset, then tips, then
                    ' shift-click toggling.
                    Dim mpt As Point = e.Node.TreeView.PointToClient(MousePosition)

                    If (mpt.X < e.Node.Bounds.X - 18) Or (mpt.X > e.Node.Bounds.X + 5) Then
                        tTip.SetToolTip(treeMain, "")
                    ElseIf CBool(objConfig.Windows("ShowToolTips")) Then

                        If (objCache.TreeTips.ContainsKey(CInt(e.Node.Tag) + 0.1)) Then
                            tTip.SetToolTip(treeMain, objCache.TreeTips(CInt(e.Node.Tag) + 0.1).ToString)
                            tTip.ToolTipTitle = e.Node.Text
                        Else
                            tTip.SetToolTip(treeMain, "")
                        End If
                    End If

                    ' The multi-select tip is tried only when the first-click tip call returns
                    ' False.
                    If Not ShowTipToUser("TreeFirstPCClick", My.Resources.tipTreeFirstPCClick) Then
                        If Not ShowTipToUser("TreeMultiSelect", My.Resources.tipTreeMultiClick) Then
                        End If
                    End If
                    ' GetAsyncKeyState returns a negative value while Shift is held down. The
                    ' node's LightBlue back colour serves as its selected flag, so the colour and
                    ' g_SelectedComputers must change together.
                    If (GetAsyncKeyState(Keys.ShiftKey) < 0) Then
                        If (e.Node.BackColor = Color.LightBlue) Then
                            'Unselect
                            e.Node.BackColor = Color.White
                            Try
                                If (g_SelectedComputers.Contains(e.Node)) Then g_SelectedComputers.Remove(e.Node)
                            Catch
                            End Try
                        Else
                            e.Node.BackColor = Color.LightBlue
                            Try
                                If (Not g_SelectedComputers.Contains(e.Node)) Then g_SelectedComputers.Add(e.Node)
                            Catch
                            End Try
                        End If
                        setStatus("Computers Selected: " & g_SelectedComputers.Count)
                        ' Leaving here still runs the Finally block below.
                        Exit Sub
                    End If


                Else
                    ' Contacts nodes are filled from the parent's Tag, while other depth-3 nodes
                    ' are filled as locations from their own Tag.
                    If NodeDepth(e.Node.FullPath) = 3 AndAlso e.Node.Text.StartsWith(FormLocalizer.GetString("Global.Contacts")) Then
                        Try
                            If e.Node.Nodes.Count > 0 Then
                                If e.Node.Nodes(0).Text = "HOLDER" Then FillContactsNode(e.Node, CInt(e.Node.Parent.Tag))
                            End If
                        Catch ex As Exception
                        End Try
                    ElseIf NodeDepth(e.Node.FullPath) = 3 AndAlso Not e.Node.Text.StartsWith(FormLocalizer.GetString("Global.Contacts")) Then
                        Try
                            If e.Node.Nodes.Count > 0 Then
                                If e.Node.Nodes(0).Text = "HOLDER" Then FillLocationNode(e.Node, CInt(e.Node.Tag))
                            End If
                        Catch ex As Exception
                            g_Logger.LogEventHandler("treeMain_AfterSelect-FillContactNodes ", ex)
                        End Try
                    Else
                        tTip.SetToolTip(treeMain, "")
                    End If
                End If

            ElseIf e.Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Groups") & "\") Then
                ' Shift-click toggles remote agent nodes in the same list. There is no Exit Sub,
                ' so the tooltip and fill logic below still runs.
                If IsRemoteAgentNode(e.Node) Then
                    If (GetAsyncKeyState(Keys.ShiftKey) < 0) Then
                        If (e.Node.BackColor = Color.LightBlue) Then
                            'Unselect
                            e.Node.BackColor = Color.White
                            Try
                                If (g_SelectedComputers.Contains(e.Node)) Then g_SelectedComputers.Remove(e.Node)
                            Catch
                            End Try
                        Else
                            e.Node.BackColor = Color.LightBlue
                            Try
                                If (Not g_SelectedComputers.Contains(e.Node)) Then g_SelectedComputers.Add(e.Node)
                            Catch
                            End Try
                        End If
                        setStatus("Computers Selected: " & g_SelectedComputers.Count)
                    End If
                End If

                ' Nodes with image indexes 30, 31, 37, 166, 167 or 168 take the .4 tooltip key and
                ' group filling below. All other group-tree nodes use the .1 key.
                If e.Node.ImageIndex <> 37 AndAlso e.Node.ImageIndex <> 31 AndAlso e.Node.ImageIndex <> 30 AndAlso _
                        e.Node.ImageIndex <> 166 AndAlso e.Node.ImageIndex <> 167 _
                        AndAlso e.Node.ImageIndex <> 168 AndAlso CBool(objConfig.Windows("ShowToolTips")) Then
                    Dim mpt As Point = e.Node.TreeView.PointToClient(MousePosition)
                    If (mpt.X < e.Node.Bounds.X - 18) OrElse (mpt.X > e.Node.Bounds.X + 5) Then
                        tTip.SetToolTip(treeMain, "")
                    ElseIf CBool(objConfig.Windows("ShowToolTips")) Then

                        If (objCache.TreeTips.ContainsKey(CInt(e.Node.Tag) + 0.1)) Then
                            tTip.SetToolTip(treeMain, objCache.TreeTips(CInt(e.Node.Tag) + 0.1).ToString)
                            tTip.ToolTipTitle = e.Node.Text
                        Else
                            tTip.SetToolTip(treeMain, "")
                        End If
                    End If

                    If Not ShowTipToUser("TreeFirstPCClick", My.Resources.tipTreeFirstPCClick) Then
                        If Not ShowTipToUser("TreeMultiSelect", My.Resources.tipTreeMultiClick) Then
                        End If
                    End If

                ElseIf e.Node.ImageIndex = 37 OrElse e.Node.ImageIndex = 31 OrElse e.Node.ImageIndex = 30 OrElse _
                        e.Node.ImageIndex = 166 OrElse e.Node.ImageIndex = 167 OrElse e.Node.ImageIndex = 168 Then
                    Dim mpt As Point = e.Node.TreeView.PointToClient(MousePosition)
                    If (mpt.X < e.Node.Bounds.X - 18) OrElse (mpt.X > e.Node.Bounds.X + 5) Then
                        tTip.SetToolTip(treeMain, "")
                    ElseIf CBool(objConfig.Windows("ShowToolTips")) Then

                        If (objCache.TreeTips.ContainsKey(CInt(e.Node.Tag) + 0.4)) Then
                            ' The group tooltip text is passed through Justify with 30 before
                            ' display.
                            tTip.SetToolTip(treeMain, Justify(objCache.TreeTips(CInt(e.Node.Tag) + 0.4).ToString, 30))
                            tTip.ToolTipTitle = e.Node.Text
                        Else
                            tTip.SetToolTip(treeMain, "")
                        End If
                    End If
                    Dim arNodes As New ArrayList
                    If (e.Node.Nodes.Count > 0) Then
                        ' The group node's own Tag is its ID for FillGroupNode.
                        If e.Node.Nodes.Item(0).Text = "HOLDER" Then FillGroupNode(e.Node, CInt(e.Node.Tag))
                    End If

                End If

            ElseIf e.Node.FullPath.StartsWith("Searches\") Then
                '' Do Nothing
            Else
                tTip.SetToolTip(treeMain, "")
            End If
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
        Finally
            ' Runs on every exit path, including the early Exit Sub returns, whenever the node is
            ' still attached to a tree.
            If (e.Node IsNot Nothing AndAlso e.Node.TreeView IsNot Nothing) Then e.Node.TreeView.EndUpdate()
        End Try
    End Sub


    ''' <summary>
    ''' Chooses the node under the cursor, or falls back to the current selection. It saves that
    ''' node and selects it, so a right-click in a multi-select acts on the clicked node.
    ''' </summary>
    Private Sub treeMain_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles treeMain.MouseDown
        Try
            Dim senderTreeView As TreeView = DirectCast(sender, TreeView)

            'We have to do this for a multi-select. If we right-clicked on a selected node, we don't want to override selection.
            Dim clickPoint As Point = New Point(e.X, e.Y)

            'When right clicking in a multi-select, the node we right click on may not be the one selected even when it should
            Dim mnodSelectedNode As TreeNode = senderTreeView.GetNodeAt(clickPoint)
            If mnodSelectedNode Is Nothing Then mnodSelectedNode = senderTreeView.SelectedNode
            If mnodSelectedNode Is Nothing Then Exit Sub
            If mnodSelectedNode.TreeView Is Nothing Then Exit Sub

            ' m_SaVedNode keeps the node the latest mouse press resolved to.
            m_SaVedNode = mnodSelectedNode
            Dim strFullPath As String = mnodSelectedNode.FullPath
            Dim arrNodes() As String = Split(strFullPath, "\")

            Dim nodeLevel As Integer = NodeDepth(strFullPath)
            Dim nodeRoot As String = DirectCast(arrNodes(0), String)
            ' Selecting here raises AfterSelect before the button is handled.
            senderTreeView.SelectedNode = mnodSelectedNode
            Select Case e.Button
                Case Windows.Forms.MouseButtons.Left
                    TreeDub = False
                    ' A left press more than 15 px left of a node's text start, on a node with
                    ' children, returns with TreeDub still False. Any other left press sets
                    ' TreeDub to True.
                    If e.X < mnodSelectedNode.Bounds.X - 15 And mnodSelectedNode.GetNodeCount(False) > 0 Then
                        Exit Sub
                    End If
                    TreeDub = True
                ' A right press builds the context menu for the node returned by getSelectedNode.
                Case Windows.Forms.MouseButtons.Right : treeMain_buildMenu(sender, getSelectedNode(sender, e))
            End Select
        Catch ex As Exception
            g_Logger.LogEventHandler("None", ex)
        End Try
    End Sub


#Region "Groups Node"

#End Region

End Class
