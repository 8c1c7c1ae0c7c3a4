' Handles drag and drop of nodes within treeMain. ItemDrag decides whether a move drag may start,
' using the node's top-level section, its depth, its image index and a permission check, and
' builds the drag cursor from the node's own image. GiveFeedback shows that cursor while a move is
' allowed. DragEnter and DragOver accept only TreeNode data. DragOver expands nodes the pointer
' rests on, scrolls when the pointer leaves the client area, rejects drops onto the node itself or
' its own branch, and picks the effect per section, passing Groups to DragOver_Groups. Section
' names are compared through FormLocalizer.GetString, so they match whatever text the tree shows.
Imports EvvaLinCommon.PermissionsManager

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts a drag only when the section rules and the permission check both pass; in every other
    ''' case the event ends without a drag and nothing else happens. DoDragDrop blocks until the
    ''' drop completes or is cancelled.
    ''' </summary>
    Private Sub treeMain_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles treeMain.ItemDrag
        Try
            Dim xTree As TreeView = DirectCast(sender, TreeView)

            ' getSelectedNode can return Nothing, so the tree's current selection is used as the
            ' dragged node instead.
            Dim xNode As TreeNode = getSelectedNode(xTree, e)
            If xNode Is Nothing Then
                xNode = xTree.SelectedNode
            End If

            Dim location As String = xNode.FullPath
            Dim parts() As String
            ' The first segment names the section the node belongs to; for example, "A\B\C" gives
            ' parts(0) = "A".
            parts = Split(location, "\")

            ' The depth from NodeDepth, not the length of parts, is what the per-section cases
            ' below compare against.
            Dim xLevel As Integer = modMainHelper.NodeDepth(location)

            Dim firstLevel As String
            firstLevel = parts(0)
            ' Cursor, icon and bitmap from the previous drag are released before new ones are
            ' built, so only one set is held at a time. ResetCursor runs first so the tree no
            ' longer points at the cursor that is about to be disposed.
            If mTreeCursor IsNot Nothing Then
                treeMain.ResetCursor()
                mTreeCursor.Dispose()
                mTreeCursor = Nothing
            End If
            ' The icon returned by Icon.FromHandle does not own the handle created by GetHicon, so
            ' that handle is passed to LibWrap.DestroyIcon before the Icon object is disposed.
            If mTreeIcon IsNot Nothing Then
                LibWrap.DestroyIcon(mTreeIcon.Handle)
                mTreeIcon.Dispose()
                mTreeIcon = Nothing
            End If
            If mTreeImage IsNot Nothing Then
                mTreeImage.Dispose()
                mTreeImage = Nothing
            End If

            ' Copies the node's image from its TreeView's ImageList at the node's ImageIndex. The
            ' copy is turned into the icon and the cursor that GiveFeedback shows during the drag.
            mTreeImage = New Bitmap(xNode.TreeView.ImageList.Images(xNode.ImageIndex))
            mTreeIcon = Drawing.Icon.FromHandle(mTreeImage.GetHicon)
            mTreeCursor = New Cursor(mTreeIcon.Handle)


            ' Each section has its own depth and image-index rules. A section not listed here, or
            ' a depth that matches no case, never starts a drag, although the new cursor has still
            ' been built and stored.
            Select Case firstLevel
                Case FormLocalizer.GetString("Global.Contacts")
                    Select Case xLevel
                        Case 2
                            'Only allow drags from real contacts

                            If g_Permissions.SystemAccess(UserPermissions.PermChangeSensitiveSettings) = True Then

                                treeMain.Cursor = mTreeCursor
                                treeMain.DoDragDrop(e.Item, DragDropEffects.Move)
                            End If
                    End Select

                Case FormLocalizer.GetString("Global.Clients")

                    Select Case xLevel
                        ' The text tests exclude nodes by the prefix of their own text, and by
                        ' their parent's text for "Unknown Devices". The permission flags are
                        ' combined with Or and passed to SystemAccess as a single mask.
                        Case 2, 3, 4, 6
                            'Only allow drags from real Clients root or sub folders/items
                            If Not xNode.Text.StartsWith(FormLocalizer.GetString("Global.Network")) _
                                And Not xNode.Text.StartsWith(FormLocalizer.GetString("Global.Contacts")) _
                                And Not xNode.Text.StartsWith(FormLocalizer.GetString("Global.RetiredAssets")) _
                                And Not xNode.Parent.Text.StartsWith("Unknown Devices") _
                                And Not xNode.Text.StartsWith(FormLocalizer.GetString("Global.Bookmarks")) Then

                                If g_Permissions.SystemAccess(UserPermissions.PermAddEditDeleteClients Or UserPermissions.PermAssignDeviceToo) = True Then

                                    treeMain.Cursor = mTreeCursor
                                    treeMain.DoDragDrop(e.Item, DragDropEffects.Move)

                                End If
                            End If
                        ' At depth 5 a drag is allowed only for nodes whose parent text starts
                        ' with the localized Network label.
                        Case 5
                            If xNode.Parent.Text.StartsWith(FormLocalizer.GetString("Global.Network")) Then
                                If g_Permissions.SystemAccess(UserPermissions.PermAddEditDeleteClients Or UserPermissions.PermAutomation Or UserPermissions.PermAssignDeviceToo Or UserPermissions.PermAssignScriptToo) = True Then
                                    treeMain.Cursor = mTreeCursor
                                    treeMain.DoDragDrop(e.Item, DragDropEffects.Move)
                                End If
                            End If

                    End Select

                Case FormLocalizer.GetString("Global.Groups")

                    Select Case xLevel
                        ' Matches any depth of 2 or more; depth 1 (the section root itself) is
                        ' never dragged.
                        Case Is > 1  'only allow drags from real Group sub folders/items
                            If g_Permissions.SystemAccess(UserPermissions.PermAddEditDeleteScriptGroup) = True Then

                                treeMain.Cursor = mTreeCursor
                                treeMain.DoDragDrop(e.Item, DragDropEffects.Move)

                            End If

                    End Select
                Case FormLocalizer.GetString("Global.Scripts")
                    Select Case xLevel
                        Case Is > 1  'only allow drags from real Script sub folders/items
                            If xNode.ImageIndex = 63 Then 'only allow drags of scripts from scripts root or sub folders
                                If g_Permissions.SystemAccess(UserPermissions.PermAddEditDeleteScript) = True Then

                                    treeMain.Cursor = mTreeCursor
                                    treeMain.DoDragDrop(e.Item, DragDropEffects.Move)

                                End If
                            End If

                    End Select

                Case FormLocalizer.GetString("Global.Searches")

                    Select Case xLevel
                        Case Is > 1  'only allow drags from real Search sub folders/items
                            ' Only nodes with image index 191, 192 or 193 can be dragged. Either
                            ' of the two permissions is enough, because the two checks are joined
                            ' with Or.
                            If xNode.ImageIndex = 191 OrElse _
                                xNode.ImageIndex = 192 OrElse _
                                xNode.ImageIndex = 193 Then

                                If g_Permissions.SystemAccess(UserPermissions.PermSearches) = True _
                                    Or g_Permissions.SystemAccess(UserPermissions.PermAddEditDeleteScriptGroup) = True Then

                                    treeMain.Cursor = mTreeCursor
                                    treeMain.DoDragDrop(e.Item, DragDropEffects.Move)

                                End If
                            End If
                    End Select

                ' The Admin checks run in order and stop at the first that matches. Image 15 or 20
                ' may be dragged from depth 3 down, but images 25 and 19 only at exactly depth 3.
                Case FormLocalizer.GetString("Global.Admin")
                    'allow dragging of users to Group folder and other users
                    If xLevel > 2 And xNode.ImageIndex = 15 Then
                        If g_Permissions.SystemAccess(UserPermissions.PermEditLTUsersAndGroups) = True Then

                            treeMain.Cursor = mTreeCursor
                            treeMain.DoDragDrop(e.Item, DragDropEffects.Move)

                        End If

                    ElseIf xLevel > 2 And xNode.ImageIndex = 20 Then
                        If g_Permissions.SystemAccess(UserPermissions.PermEditRoleReportItem) = True Then
                            treeMain.Cursor = mTreeCursor
                            treeMain.DoDragDrop(e.Item, DragDropEffects.Move)
                        End If

                    ElseIf xLevel = 3 And xNode.ImageIndex = 25 Then
                        If g_Permissions.SystemAccess(UserPermissions.PermAddEditDeleteScriptGroup) = True Then
                            treeMain.Cursor = mTreeCursor
                            treeMain.DoDragDrop(e.Item, DragDropEffects.Move)
                        End If

                    ElseIf xLevel = 3 And xNode.ImageIndex = 19 Then
                        If g_Permissions.SystemAccess(UserPermissions.PermAddEditDeleteScriptGroup) = True Then
                            treeMain.Cursor = mTreeCursor
                            treeMain.DoDragDrop(e.Item, DragDropEffects.Move)
                        End If

                    End If
            End Select
        Catch ex As Exception
            ' Any exception while preparing the drag is logged and swallowed, so no drag starts.
            g_Logger.LogEventHandler("None", ex)
        End Try

    End Sub
    ''' <summary>
    ''' Sets only the initial effect when the pointer enters the tree: Move for TreeNode data, None
    ''' for anything else. DragOver refines the effect afterwards.
    ''' </summary>
    Private Sub treeMain_DragEnter(sender As Object, e As DragEventArgs) Handles treeMain.DragEnter

        Try

            'See if the data is a TreeNode and make the cursor reflect accordingly.
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then

                ' GetDataPresent was called with autoConvert True, so data that can be converted
                ' to TreeNode also counts.
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Chooses the pointer shown during the drag. Exceptions are ignored so that a feedback failure
    ''' never breaks the drag.
    ''' </summary>
    Private Sub treeMain_GiveFeedback(sender As Object, e As GiveFeedbackEventArgs) Handles treeMain.GiveFeedback
        Try
            ' Turning off the default cursors lets Cursor.Current below take effect instead of the
            ' system drag cursors.
            e.UseDefaultCursors = False
            ' Bitwise test: an effect such as Move Or Copy still counts as a move. treeMain.Cursor
            ' holds the node-image cursor that ItemDrag set just before DoDragDrop.
            If (e.Effect And DragDropEffects.Move) = DragDropEffects.Move Then
                Cursor.Current = treeMain.Cursor
            Else
                Cursor.Current = Cursors.No
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Runs repeatedly while the pointer moves over the tree. TreeDrag and TreeOverCount persist
    ''' between calls to track how long the pointer has stayed over one node. The drop checks run
    ''' only when the hovered node changes. Repeated events over the same node only advance the
    ''' counter and leave e.Effect untouched here.
    ''' </summary>
    Private Sub treeMain_DragOver(sender As Object, e As DragEventArgs) Handles treeMain.DragOver
        Try
            'See if the data is a TreeNode (meaning it came out of a treeView) and do the drag enter.
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then

                Dim tv As TreeView
                tv = DirectCast(sender, TreeView)

                'Work out where the cursor is and convert it so it's relative to the top left of the control.
                Dim formPos As Point = New Point(e.X, e.Y)
                ' e.X and e.Y are screen coordinates, so they are converted to tree client
                ' coordinates before GetNodeAt.
                Dim treePos As Point = CType(sender, TreeView).PointToClient(formPos)

                'Use this to find the node this is hovering over.
                Dim node As TreeNode
                node = tv.GetNodeAt(treePos)

                ' Same node as the last event: count the event instead of re-checking the drop. A
                ' pointer over no node always takes the Else branch, so the scroll logic repeats
                ' on every event while the pointer stays outside the rows.
                If (node IsNot Nothing) AndAlso (TreeDrag Is node) Then

                    TreeOverCount = (TreeOverCount + 1)

                    ' Fires only on the 30th consecutive event over one node. The count then
                    ' passes 30, so the expand is not retried until the pointer leaves the node
                    ' and returns.
                    If (TreeOverCount = 30) Then
                        'Check the mouse is hovering over this period.
                        'Expand nodes if they're collapsed.
                        Dim nodeCheck() As String = node.FullPath.Split("\"c)

                        ' Under Clients only paths with fewer than three segments expand; for
                        ' example, "Clients\X" expands but "Clients\X\Y" does not. Under Groups
                        ' and Scripts, nodes expand at any depth.
                        If (nodeCheck(0) = FormLocalizer.GetString("Global.Clients") AndAlso nodeCheck.Length < 3) OrElse _
                            nodeCheck(0) = FormLocalizer.GetString("Global.Groups") OrElse _
                            nodeCheck(0) = FormLocalizer.GetString("Global.Scripts") Then

                            If Not node.IsExpanded Then node.Expand()

                        End If

                        nodeCheck = Nothing

                    End If

                Else

                    ' A new node is under the pointer, so it becomes the tracked node and the
                    ' hover count restarts at 1.
                    TreeDrag = node
                    TreeOverCount = 1

                    'See if the node makes sense as a drop destination.
                    If (node Is Nothing) Then

                        'Find out if we should scroll the treeView.

                        Dim nodeToScroll As TreeNode

                        ' Auto-scroll: above the client area, the row just above TopNode is
                        ' brought into view. Below it, the loop walks NextVisibleNode from TopNode
                        ' to the first node whose IsVisible is False, and EnsureVisible scrolls
                        ' that one row into view.
                        Dim tvTree As TreeView = DirectCast(sender, TreeView)

                        'Check whether the point is inside the client area.
                        If (treePos.Y < 0) Then

                            'Get the node one row up.
                            nodeToScroll = tvTree.TopNode.PrevVisibleNode

                            If (Not (nodeToScroll Is Nothing)) Then

                                nodeToScroll.EnsureVisible()

                            End If

                        ElseIf (treePos.Y > tvTree.ClientSize.Height) Then

                            nodeToScroll = tvTree.TopNode.NextVisibleNode

                            ' Stops at the first node outside the visible area. If every following
                            ' node is visible, nodeToScroll ends as Nothing and no scroll happens.
                            While (Not (nodeToScroll Is Nothing))

                                If Not nodeToScroll.IsVisible Then Exit While

                                nodeToScroll = nodeToScroll.NextVisibleNode

                            End While

                            If (Not (nodeToScroll Is Nothing)) Then

                                nodeToScroll.EnsureVisible()

                            End If

                        End If

                    Else


                        'Check they aren't trying to drop onto itself or onto its direct ancestor.
                        Dim dropNode As TreeNode = DirectCast(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)

                        ' dropNode holds the dragged node taken from the drag data, and node is
                        ' the one under the pointer. The last test refuses any target whose full
                        ' path lies under the dragged node's full path.
                        If (node Is dropNode) OrElse (node Is dropNode.Parent) OrElse (dropNode.Nodes.Contains(node)) OrElse (node.FullPath.StartsWith(dropNode.FullPath & "\")) Then
                            ' The trailing "\" keeps siblings with a shared prefix apart. Dragging
                            ' "A\B" over "A\B\C" is refused, but over "A\BC" it is not, because
                            ' "A\BC" does not start with "A\B\".
                            e.Effect = DragDropEffects.None
                            Exit Sub
                        Else

                            e.Effect = DragDropEffects.Move

                        End If

                        'Check they aren't trying to drag any parent onto a child.
                        For Each sourceNode As TreeNode In node.Nodes
                            ' For each child of the target: a child with children of its own is
                            ' tested for the dragged node among its grandchildren' children (three
                            ' levels below the target). A childless child is refused only if it is
                            ' the dragged node itself.
                            If sourceNode.Nodes.Count > 0 Then
                                For Each secondnode As TreeNode In sourceNode.Nodes
                                    If secondnode.Nodes.Contains(dropNode) Then
                                        e.Effect = DragDropEffects.None
                                        Exit Sub
                                    End If
                                Next
                            ElseIf sourceNode Is dropNode Then
                                e.Effect = DragDropEffects.None
                                Exit Sub
                            End If
                        Next

                        ' Moves the selection to the hovered node to highlight the drop target.
                        ' Nodes whose text is exactly the Network or RetiredAssets label are not
                        ' selected. In that case the section and depth below come from whichever
                        ' node was already selected.
                        If (Not (tv.SelectedNode Is node) And (Not (node.Text = FormLocalizer.GetString("Global.Network")) And (Not (node.Text = FormLocalizer.GetString("Global.RetiredAssets"))))) Then
                            tv.SelectedNode = node
                        End If

                        ' From here on, the section, depth and path parts describe the selected
                        ' node, while the image and Tag checks still use node, the hovered one.
                        Dim location As String = tv.SelectedNode.FullPath

                        Dim xLevel As Integer = modMainHelper.NodeDepth(location)

                        Dim parts() As String
                        parts = modUtil.SplitString(location, "\")

                        Dim firstLevel As String
                        firstLevel = parts(0)
                        ' Each section decides its own effect. A section not listed falls to Case
                        ' Else and gets None.
                        Select Case firstLevel
                            Case FormLocalizer.GetString("Global.Clients")
                                Select Case xLevel
                                    Case 3
                                        ' Under Clients, a drop is considered only at depth 3, and
                                        ' the first matching condition wins. For example, a target
                                        ' whose text starts with Contacts accepts a dragged image
                                        ' 28 but refuses anything else through the next-but-one
                                        ' branch. A dragged node from under Groups is always
                                        ' refused.
                                        If node.Text.StartsWith(FormLocalizer.GetString("Global.Contacts")) And dropNode.ImageIndex = 28 Then
                                            e.Effect = DragDropEffects.Move

                                        ElseIf dropNode.FullPath.StartsWith(FormLocalizer.GetString("Global.Groups") + "\") Then
                                            e.Effect = DragDropEffects.None
                                        ElseIf node.Text.StartsWith(FormLocalizer.GetString("Global.Contacts")) Or dropNode.ImageIndex = 30 _
                                            Or dropNode.ImageIndex = 31 Or dropNode.ImageIndex = 166 _
                                            Or dropNode.ImageIndex = 167 Or dropNode.ImageIndex = 168 _
                                            Or dropNode.ImageIndex = 36 _
                                            Or dropNode.ImageIndex = 63 _
                                            Or dropNode.ImageIndex = 62 _
                                            Or dropNode.ImageIndex = 25 _
                                            Or dropNode.ImageIndex = 19 Then

                                            e.Effect = DragDropEffects.None
                                        ElseIf Not dropNode.ImageIndex = 28 And Not dropNode.ImageIndex = 37 _
                                            AndAlso dropNode.Parent.Text <> FormLocalizer.GetString("Global.Network") Then

                                            ' Remaining cases move unless the dragged node has
                                            ' image 28 or 37, or its parent's text is the Network
                                            ' label.
                                            e.Effect = DragDropEffects.Move

                                        Else
                                            e.Effect = DragDropEffects.None
                                        End If
                                    Case Else
                                        'Any other clients drag operations
                                        e.Effect = DragDropEffects.None
                                End Select

                            Case FormLocalizer.GetString("Global.Groups")
                                e.Effect = DragOver_Groups(node, dropNode, xLevel)

                            Case FormLocalizer.GetString("Global.Scripts")
                                'Only allows movement of a script (image 63) into script folders
                                If xLevel > 1 And node.ImageIndex = 95 And node.Tag IsNot Nothing Then
                                    ' Of all dragged nodes, only image 63 can be dropped on a
                                    ' qualifying script folder (depth above 1, image 95,
                                    ' non-Nothing Tag).
                                    If dropNode.ImageIndex = 63 Then
                                        e.Effect = DragDropEffects.Move
                                    Else
                                        e.Effect = DragDropEffects.None
                                    End If
                                Else
                                    e.Effect = DragDropEffects.None
                                End If

                            Case FormLocalizer.GetString("Global.Searches")
                                ' The effect is reset to None first and raised to Move only when
                                ' the target has a Tag, target image 100 or 99, and dragged image
                                ' 191 to 193.
                                If xLevel > 0 Then
                                    e.Effect = DragDropEffects.None
                                    If node.Tag IsNot Nothing Then
                                        If (node.ImageIndex = 100 Or node.ImageIndex = 99) AndAlso (dropNode.ImageIndex = 191 Or dropNode.ImageIndex = 192 Or dropNode.ImageIndex = 193) Then
                                            e.Effect = DragDropEffects.Move
                                        End If
                                    End If
                                Else
                                    e.Effect = DragDropEffects.None
                                End If

                            Case FormLocalizer.GetString("Global.Contacts")
                                ' Under Contacts the target is not checked; only the dragged
                                ' node's image decides.
                                If dropNode.ImageIndex = 28 Then
                                    e.Effect = DragDropEffects.Move
                                Else
                                    e.Effect = DragDropEffects.None
                                End If
                            Case FormLocalizer.GetString("Global.Admin")
                                ' The second path segment chooses the Admin subsection (Users or
                                ' Reports); any other subsection refuses the drop.
                                If parts(1) = FormLocalizer.GetString("Global.Users") Then

                                    ' For example, a dragged image 15 over an image 15 target is
                                    ' accepted only at depth 2. Over targets with image 93 or 94
                                    ' it is accepted at any depth.
                                    If dropNode.ImageIndex = 15 And ((xLevel = 2 And node.ImageIndex = 15) Or node.ImageIndex = 93 Or node.ImageIndex = 94) Then
                                        'only allow drop of a user on to the Users Group and other users
                                        e.Effect = DragDropEffects.Move

                                    Else
                                        e.Effect = DragDropEffects.None
                                    End If


                                ElseIf parts(1) = FormLocalizer.GetString("Global.Reports") Then
                                    ' Under Reports the target must have image 97 and the dragged
                                    ' node image 20; every other pairing gets None.
                                    If node.ImageIndex = 97 Then
                                        'Only allow drops to Role Report Tool sub folders
                                        If dropNode.ImageIndex = 20 Then
                                            e.Effect = DragDropEffects.Move
                                        Else
                                            e.Effect = DragDropEffects.None
                                        End If
                                    Else
                                        e.Effect = DragDropEffects.None
                                    End If
                                Else
                                    e.Effect = DragDropEffects.None
                                End If

                            Case Else
                                e.Effect = DragDropEffects.None

                        End Select


                    End If

                End If

            End If

        Catch ex As Exception
            ' Any exception during the checks, such as a missing parent or path segment, leaves
            ' the drop refused.
            e.Effect = DragDropEffects.None
        End Try
    End Sub
    ''' <summary>
    ''' Returns the effect for a drop under Groups from the target's image, Tag and depth and the
    ''' dragged node's image. Branches are tested top down and the first match returns. For example,
    ''' a target with image 30 at depth 2 and a Tag, with a dragged image 36, fails the first branch
    ''' (36 is not in the dragged set) and gets Move from the third. A dragged image 62 or 15 there
    ''' gets None.
    ''' </summary>
    Private Function DragOver_Groups(targetNode As TreeNode, dropNode As TreeNode, nodeDepth As Integer) As DragDropEffects

        ' Or and And here do not short-circuit, so every ImageIndex comparison is evaluated. Any
        ' target and dragged node both from the image set 37, 31, 30, 166, 167, 168 at depth above
        ' 0 return Move.
        If nodeDepth > 0 And (targetNode.ImageIndex = 37 _
            Or targetNode.ImageIndex = 31 _
            Or targetNode.ImageIndex = 30 _
            Or targetNode.ImageIndex = 166 _
            Or targetNode.ImageIndex = 167 _
            Or targetNode.ImageIndex = 168) And (dropNode.ImageIndex = 37 _
            Or dropNode.ImageIndex = 31 _
            Or dropNode.ImageIndex = 30 _
            Or dropNode.ImageIndex = 166 _
            Or dropNode.ImageIndex = 167 _
            Or dropNode.ImageIndex = 168) Then
            Return DragDropEffects.Move

            'root folder
        ElseIf nodeDepth = 1 And targetNode.ImageIndex = 37 And dropNode.ImageIndex = 37 Then

            Return DragDropEffects.Move

        ElseIf nodeDepth > 1 And (targetNode.ImageIndex = 37 _
        Or targetNode.ImageIndex = 31 _
        Or targetNode.ImageIndex = 30 _
        Or targetNode.ImageIndex = 166 _
        Or targetNode.ImageIndex = 167 _
        Or targetNode.ImageIndex = 168) _
        And targetNode.Tag IsNot Nothing Then
            ' Depth above 1 with a target from the folder image set and a non-Nothing Tag: the
            ' dragged node's image decides. Image 168 also needs the script-group permission.
            If dropNode.ImageIndex = 36 Then
                'Only allow movement of an item (image 36) into any other item folder
                Return DragDropEffects.Move

            ElseIf dropNode.ImageIndex = 168 Then
                If g_Permissions.SystemAccess(UserPermissions.PermAddEditDeleteScriptGroup) = True Then
                    Return DragDropEffects.Move
                Else
                    Return DragDropEffects.None
                End If
            ElseIf Not dropNode.ImageIndex = 62 And Not dropNode.ImageIndex = 15 Then
                'Any other case
                Return DragDropEffects.Move
            Else
                ' Dragged images 62 and 15 are refused; other images reach Move in the branch
                ' above.
                Return DragDropEffects.None
            End If
        Else
            Return DragDropEffects.None
        End If
    End Function
End Class
