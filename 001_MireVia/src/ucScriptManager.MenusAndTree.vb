' Event handlers for the script manager control: the File/Edit menu items, the filter combo boxes,
' the script tree, the result lists and the splitters. Tree nodes are told apart by image index,
' 63 for scripts and 95 for script folders, and each node's Tag holds the database ID passed to
' the copy, rename, delete and move helpers. Shared fields connect the handlers: m_copiedNode
' carries a node from Copy to Paste, m_checkedNode remembers the one checked tree node that
' filters the lists, and m_isLoading suppresses a single list refresh while the filter type is
' being changed. After a check change, a filter change or a drop onto a list, the lists are
' refreshed by calling tcMain_Click.
Imports EvvaLin.Data
Imports EvvaLinCommon.PermissionsManager

Partial Public Class ucScriptManager
    Inherits System.Windows.Forms.UserControl

#Region "Variables"
#End Region

#Region "Controls"
#End Region

#Region "ToolStrip"
    Private Sub OpenScriptToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenScriptToolStripMenuItem.Click
        If g_Permissions.SystemAccess(UserPermissions.ScriptAdministration) Then
            ' The query builds each display name as "parent\folder\script" from at most two folder
            ' levels through the left joins, and IFNULL drops missing levels. For example, script
            ' Backup in folder Daily under parent Ops shows as "Ops\Daily\Backup", and a script
            ' with no folder shows as just "Backup"; in the MySQL literal '\\' is one backslash.
            Dim frmSelect As New frmSelectID("SELECT `ScriptID` as `ID`,CONVERT(CONCAT(IFNULL(CONCAT(f.Name ,'\\'),''),IFNULL(CONCAT(s.Name ,'\\'),''),c.Name) USING latin1) as `Name`, `Notes` as `Notes` FROM scripts c LEFT JOIN scriptfolders s ON s.folderid=c.folderid LEFT JOIN scriptfolders f ON f.folderid=s.parentid ORDER BY f.name, s.name ,c.name", "Check a script to open and then click OK to proceed.", False)
            With frmSelect
                .Text = "Select a Script"
                ' Sizes the status panel to the status label's font height plus 10 pixels of
                ' padding.
                .pnlStatus.Height = frmSelect.lblStatus.Font.Height + 10
                .lstMain.ShowItemToolTips = True
                .chkUseForAll.Visible = False
                .ShowDialog()
            End With
            ' Only an OK result opens a window; the selected ID is converted to Integer for the
            ' script window.
            If frmSelect.DialogResult = Windows.Forms.DialogResult.OK Then
                objFrmMain.OpenWindow_Script(sender, e, CInt(frmSelect.ID))
            End If
            frmSelect = Nothing
        End If
    End Sub

    Private Sub ScheduleTheScriptToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScheduleTheScriptToolStripMenuItem.Click
        ' Delegates to the button, so the menu item and the button share one code path and its
        ' enabled rules.
        btnScheduleScript.PerformClick()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        ' Closes the whole hosting form, not just this control.
        Me.FindForm.Close()
    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click
        If Not g_Permissions.SystemAccess(UserPermissions.ScriptAdministration) Then Exit Sub
        If treeMain.SelectedNode Is Nothing Then Exit Sub
        ' Keeps a reference to the live node, not a snapshot, so Paste reads its text, images and
        ' Tag as they are when pasting.
        m_copiedNode = treeMain.SelectedNode
        PasteToolStripMenuItem.Enabled = True
    End Sub

    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteToolStripMenuItem.Click
        If Not g_Permissions.SystemAccess(UserPermissions.ScriptAdministration) Then Exit Sub
        If treeMain.SelectedNode Is Nothing Then Exit Sub
        If Not m_copiedNode Is Nothing Then
            Dim intNewID As Integer = -1
            Dim intFolderID As Integer = 0
            ' Resolves the target folder: with a script inside a folder selected, paste goes into
            ' that parent folder; with a folder selected, into the folder itself. Any other
            ' selection leaves 0 and the paste is abandoned below.
            If treeMain.SelectedNode.ImageIndex = 63 AndAlso treeMain.SelectedNode.Parent IsNot Nothing AndAlso treeMain.SelectedNode.Parent.ImageIndex = 95 Then
                intFolderID = treeMain.SelectedNode.Parent.Tag
            ElseIf treeMain.SelectedNode.ImageIndex = 95 Then
                intFolderID = treeMain.SelectedNode.Tag
            End If
            If intFolderID = 0 Then Exit Sub
            Select Case m_copiedNode.ImageIndex
                Case 63 '* Looks Like a Script
                    ' CopyScript returns the new script's ID; only script nodes are copied, so for
                    ' any other node intNewID stays -1 and the tree is left unchanged.
                    intNewID = CopyScript(m_copiedNode, intFolderID)
                Case 95
            End Select
            If intNewID > 0 Then
                ' The new node copies the source's images, stores the new ID as a string Tag and
                ' is named "Copy of" plus the source text; script copies are also added to
                ' objCache under the new ID.
                Dim myNode As New TreeNode("Copy of " & m_copiedNode.Text)
                With myNode
                    .ImageIndex = m_copiedNode.ImageIndex
                    .SelectedImageIndex = m_copiedNode.SelectedImageIndex
                    .Tag = CStr(intNewID)
                End With
                If m_copiedNode.ImageIndex = 63 Then objCache.AddNode(intNewID, clsCache.NodeType.Scripts, myNode)
                ' Repeats the two placement cases used to resolve intFolderID, so the node lands
                ' under the same folder the database copy went into.
                If treeMain.SelectedNode.ImageIndex = 63 AndAlso treeMain.SelectedNode.Parent IsNot Nothing AndAlso treeMain.SelectedNode.Parent.ImageIndex = 95 Then
                    treeMain.SelectedNode.Parent.Nodes.Add(myNode)
                ElseIf treeMain.SelectedNode.ImageIndex = 95 Then
                    treeMain.SelectedNode.Nodes.Add(myNode)
                End If
                myNode.EnsureVisible()
                myNode = Nothing
            End If
            ' Each Copy can be pasted once; the Paste item stays enabled but does nothing until
            ' another Copy sets m_copiedNode.
            m_copiedNode = Nothing ' reset copy node
        End If
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        ' Deleting needs the ScriptDelete permission, not ScriptAdministration. A node is removed
        ' from the tree only when its delete helper returns True, so a failed or declined delete
        ' leaves the tree as it was.
        If g_Permissions.SystemAccess(UserPermissions.ScriptDelete) Then
            If treeMain.SelectedNode Is Nothing Then Exit Sub
            Select Case treeMain.SelectedNode.ImageIndex
                Case 63 '* Script Object
                    If DeleteScript(treeMain.SelectedNode) = True Then
                        treeMain.SelectedNode.Remove()
                        ResetButtons()
                    End If
                Case 95 '* Script Folder / Category
                    If DeleteScriptFolder(treeMain.SelectedNode) Then
                        treeMain.SelectedNode.Remove()
                        ResetButtons()
                    End If
            End Select
        End If
    End Sub

    Private Sub RefreshToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshToolStripMenuItem.Click
        ' Resets the buttons first because the selection is lost, then rebuilds the tree and
        ' reloads the script list.
        ResetButtons()
        FullTreeRefresh()
        LoadScriptList()
    End Sub

    Private Sub ResetFilterToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetFilterToolStripMenuItem.Click
        ' Clears the checked filter node and sets the filter type back to its first entry, which
        ' runs the type handler, then refreshes the lists with True as sender.
        unCheckNodes()
        cbxFilterType.SelectedIndex = 0
        tcMain_Click(True, Nothing)
    End Sub

#End Region

#Region "Combo Box"
    Private Sub cbxFilterType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxFilterType.SelectedIndexChanged
        Cursor = Cursors.WaitCursor
        ' The item list is rebuilt for each type with "Not Selected" first, so index 0 always
        ' means no filter item.
        cbxFilterItem.Items.Clear()
        cbxFilterItem.Items.Add("Not Selected")
        Select Case cbxFilterType.Text
            Case "Not Selected"
            Case "Client"
                cbxFilterItem.Items.AddRange(getClientsList.ToArray)
            Case "Location"
                cbxFilterItem.Items.AddRange(getLocationsList.ToArray)
            Case "Agent"
                cbxFilterItem.Items.AddRange(getComputersList.ToArray)
            Case "Group"
                cbxFilterItem.Items.AddRange(getGroupsList.ToArray)
        End Select
        If cbxFilterType.Text <> "Not Selected" Then
            ' Only "Agent" takes "an": "Select a Client :" but "Select an Agent :".
            lblFilterItem.Text = "Select" & IIf(cbxFilterType.Text = "Agent", " an ", " a ").ToString & cbxFilterType.Text & " :"
        Else
            lblFilterItem.Text = "Category Item :"
        End If
        ' With a real type chosen, the flag makes the item handler skip its refresh when index 0
        ' is forced below, because no item has been picked yet; for "Not Selected" the flag stays
        ' False and the reset does refresh the lists.
        If cbxFilterType.SelectedIndex <> 0 Then m_isLoading = True
        cbxFilterItem.SelectedIndex = 0 ' Select Not Selected by default
        Cursor = Cursors.Default
    End Sub

    Private Sub cbxFilterItem_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbxFilterItem.SelectedIndexChanged
        ' Scheduling is possible only with a script node (63) selected and a real filter item
        ' (index above 0) chosen; the menu item mirrors the button.
        btnScheduleScript.Enabled = If(treeMain.SelectedNode Is Nothing OrElse cbxFilterItem.SelectedIndex <= 0 OrElse treeMain.SelectedNode.ImageIndex <> 63, False, True)
        ScheduleTheScriptToolStripMenuItem.Enabled = btnScheduleScript.Enabled
        If Not m_isLoading Then
            tcMain_Click(sender, e)
        End If
        ' The flag is one-shot: it is cleared after every item change, whether or not a refresh
        ' was skipped.
        m_isLoading = False
    End Sub
#End Region

#Region "Tree View"
    Private Sub treeMain_CollapseExpand(sender As Object, e As TreeViewEventArgs) Handles treeMain.AfterCollapse, treeMain.AfterExpand
        ' Each expand or collapse is recorded in objConfig, so expanded state follows every
        ' change.
        objConfig.setExpandedNode(e.Node)
    End Sub

    Private Sub treeMain_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles treeMain.KeyUp
        Select Case e.KeyCode
            Case Keys.Delete
                ' The Delete key goes through the delete menu item, with its permission check, but
                ' not while a label is being edited, where Delete must edit the text.
                If DirectCast(sender, TreeView).SelectedNode IsNot Nothing AndAlso Not DirectCast(sender, TreeView).SelectedNode.IsEditing Then DeleteToolStripMenuItem.PerformClick()
        End Select
    End Sub

    Private Sub treeMain_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles treeMain.MouseDown
        ' Right-click selects the node under the pointer so context menu commands act on it; a
        ' right-click on empty space leaves nothing selected.
        If e.Button = Windows.Forms.MouseButtons.Right Then DirectCast(sender, TreeView).SelectedNode = DirectCast(sender, TreeView).GetNodeAt(e.Location)
    End Sub

    Private Sub treeMain_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles treeMain.MouseDoubleClick
        ' Only script nodes open on double-click; the Tag is converted to the integer script ID.
        If DirectCast(sender, TreeView).SelectedNode Is Nothing Then
            Exit Sub
        ElseIf DirectCast(sender, TreeView).SelectedNode.ImageIndex <> 63 Then
            Exit Sub
        End If
        objFrmMain.OpenWindow_Script(sender, e, CType(DirectCast(sender, TreeView).SelectedNode.Tag, Integer))
    End Sub

    Private Sub treeMain_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles treeMain.AfterCheck
        ' Only mouse-driven checks refresh the lists; checks set from code, such as a drop onto a
        ' list, do not re-enter this refresh.
        If e.Action = TreeViewAction.ByMouse Then
            If e.Node.Checked Then m_checkedNode = e.Node
            tcMain_Click(sender, e)
        End If
    End Sub

    Private Sub treeMain_BeforeCheck(sender As Object, e As TreeViewCancelEventArgs) Handles treeMain.BeforeCheck
        ' disallow just the root node being checked
        If e.Node Is treeMain.Nodes(0) Then
            e.Cancel = True
        Else
            ' Before a node is checked, every other node is unchecked, so at most one node is
            ' checked at a time; unchecking a node clears the remembered filter node.
            If Not e.Node.Checked Then
                unCheckNodes()
            Else
                m_checkedNode = Nothing
            End If
        End If
    End Sub

    Private Sub treeMain_AfterLabelEdit(ByVal sender As Object, ByVal e As NodeLabelEditEventArgs) Handles treeMain.AfterLabelEdit
        ' A cancelled edit gives a Nothing label and an empty label is rejected, so no node is
        ' left with blank text.
        If e.Label Is Nothing OrElse e.Label.Length = 0 Then
            e.CancelEdit = True
            Exit Sub
        End If
        Select Case e.Node.ImageIndex
            Case 63
                'Scripts
                e.CancelEdit = Not RenameScript(CType(e.Node.Tag, Integer), e.Label)
                If Not e.CancelEdit Then
                    e.Node.Text = e.Label
                End If
            Case 95
                'Script Folders
                e.CancelEdit = Not RenameScriptFolder(CType(e.Node.Tag, Integer), e.Label)
                If Not e.CancelEdit Then
                    e.Node.Text = e.Label
                End If
        End Select
    End Sub

    Private Sub treeMain_BeforeLabelEdit(ByVal sender As Object, ByVal e As NodeLabelEditEventArgs) Handles treeMain.BeforeLabelEdit
        ' Disallow editing the root node
        If e.Node Is treeMain.Nodes(0) OrElse Not g_Permissions.SystemAccess(UserPermissions.ScriptAdministration) Then
            e.CancelEdit = True
        End If
    End Sub

    Private Sub treeMain_DragDrop(sender As Object, e As DragEventArgs) Handles treeMain.DragDrop
        ' Only TreeNode payloads are handled, and the permission is checked again at drop time.
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then Exit Sub
        If Not g_Permissions.SystemAccess(UserPermissions.ScriptAdministration) Then Exit Sub
        Dim newnode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
        ' The drop point comes in screen coordinates and is converted to tree client coordinates
        ' to find the target node.
        Dim destNode As TreeNode = CType(CType(sender, TreeView).GetNodeAt(CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))), TreeNode)
        If destNode Is newnode Then Exit Sub
        ' Scripts move only into folders. The database is updated first, and the tree node is
        ' moved only when Execute returns a non-negative result.
        If Not destNode.Tag Is Nothing AndAlso destNode.ImageIndex = 95 AndAlso newnode.ImageIndex = 63 Then '** If destination is a script folder and dragged node is a script then move it.
            If objdbfrm.Execute("Update Scripts Set FolderID=" & destNode.Tag.ToString & " Where ScriptID=" & newnode.Tag.ToString & ";") > -1 Then
                newnode.Remove()
                destNode.Nodes.Add(newnode)
                newnode.EnsureVisible()
            End If
        ElseIf Not destNode.Tag Is Nothing AndAlso newnode.ImageIndex = 95 Then ' folder dragged
            ' A folder may be dropped into another folder or onto the root, and the target's Tag
            ' is written as the new ParentID.
            If destNode.ImageIndex = 95 OrElse destNode Is treeMain.Nodes.Item(0) Then ' folders cannot be children of scripts
                If objdbfrm.Execute("Update scriptfolders Set ParentID=" & destNode.Tag.ToString & " Where FolderID=" & newnode.Tag.ToString & ";") > -1 Then
                    newnode.Remove()
                    destNode.Nodes.Add(newnode)
                    newnode.EnsureVisible()
                End If
            End If
        End If
    End Sub

    Private Sub treeMain_DragEnter(sender As Object, e As DragEventArgs) Handles treeMain.DragEnter
        Try
            ' Any TreeNode payload gets Move here; DragOver then narrows this per target node.
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception ' Ignore errors on the drag enter
        End Try
    End Sub

    Private Sub treeMain_DragOver(sender As Object, e As DragEventArgs) Handles treeMain.DragOver
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then Exit Sub
        Dim newnode As TreeNode = CType(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode)
        Dim destNode As TreeNode = CType(CType(sender, TreeView).GetNodeAt(CType(sender, TreeView).PointToClient(New Point(e.X, e.Y))), TreeNode)

        ' No effect over empty space, over the dragged node itself, or over its current parent,
        ' where the move would change nothing.
        If destNode Is Nothing OrElse destNode Is newnode OrElse destNode.Nodes.Contains(newnode) Then
            e.Effect = DragDropEffects.None
            Exit Sub
        End If

        ' Allowed: a script onto a folder; a folder onto a folder at level 0 or 1, or onto the
        ' root. AndAlso binds tighter than OrElse, so this reads (Level < 2 AndAlso folder) OrElse
        ' root; a folder target at level 2 is refused.
        If (Not destNode.Tag Is Nothing AndAlso destNode.ImageIndex = 95 AndAlso newnode.ImageIndex = 63) OrElse
                (newnode.ImageIndex = 95 AndAlso (destNode.Level < 2 AndAlso destNode.ImageIndex = 95 OrElse destNode Is treeMain.Nodes.Item(0))) _
                Then
            ' Despite its name, the flag marks a dragged node that has a subfolder. Refusing such
            ' nodes, together with the level limit, keeps nesting within the two folder levels the
            ' Open Script query joins.
            Dim duplicate As Boolean = False
            If newnode.Nodes.Count > 0 Then
                For Each subnode As TreeNode In newnode.Nodes
                    If subnode.ImageIndex = 95 Then ' script folder
                        duplicate = True
                        Exit For
                    End If
                Next
            End If
            If Not duplicate Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub treeMain_GiveFeedback(ByVal sender As Object, ByVal e As GiveFeedbackEventArgs) Handles treeMain.GiveFeedback
        Try
            ' Replaces the system cursors: the drag cursor set in ItemDrag shows while a move is
            ' allowed, and the No cursor shows otherwise.
            e.UseDefaultCursors = False
            If (e.Effect And DragDropEffects.Move) = DragDropEffects.Move Then
                Cursor.Current = treeMain.Cursor
            Else
                Cursor.Current = Cursors.No
            End If
        Catch ex As Exception ' Ignore errors on the feed back
        End Try

    End Sub

    Private Sub treeMain_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles treeMain.ItemDrag
        If treeMain.SelectedNode Is Nothing Then Exit Sub
        If g_Permissions.SystemAccess(UserPermissions.ScriptAdministration) Then
            ' Set the drag cursor.
            Dim bmpDrag As New Bitmap(treeMain.ImageList.Images.Item(DirectCast(e.Item, TreeNode).ImageIndex))
            Dim hIcon As IntPtr = bmpDrag.GetHicon()
            Dim icoDrag As System.Drawing.Icon = System.Drawing.Icon.FromHandle(hIcon)
            Dim curDrag As New Cursor(icoDrag.Handle)
            ' DoDragDrop blocks until the drag ends, so the Finally block runs after the drop.
            ' Icon.FromHandle does not own the GetHicon handle, so the handle is released with
            ' DestroyIcon after the Icon and Cursor are disposed.
            Try
                treeMain.Cursor = curDrag
                ' Start the drag-and-drop operation with the node.
                treeMain.DoDragDrop(e.Item, DragDropEffects.Move)
            Finally
                ' Reset the cursor.
                treeMain.Cursor = Cursors.Default
                curDrag.Dispose()
                icoDrag.Dispose()
                LibWrap.DestroyIcon(hIcon)
                bmpDrag.Dispose()
            End Try
        End If
    End Sub

#End Region

#Region "Lists"
    Private Sub Lists_DragDrop(sender As Object, e As DragEventArgs) Handles lstRunningScripts.DragDrop, lstScriptLogs.DragDrop, lstScriptStates.DragDrop, lstFindScript.DragDrop, lstScheduledScripts.DragDrop
        ' Check if Item Type is Script.
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then Exit Sub
        ' Dropping a tree node on a list makes it the only checked node and remembers it for later
        ' unchecking. Because the check is set from code, AfterCheck does not refresh, so the
        ' lists are refreshed explicitly here.
        unCheckNodes()
        DirectCast(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode).Checked = True ' toggle checked node
        m_checkedNode = DirectCast(e.Data.GetData("System.Windows.Forms.TreeNode"), TreeNode) ' add node to checked node to be unchecked later
        tcMain_Click(True, e)
    End Sub

    Private Sub Lists_DragEnter(sender As Object, e As DragEventArgs) Handles lstRunningScripts.DragEnter, lstScriptLogs.DragEnter, lstScriptStates.DragEnter, lstFindScript.DragEnter, lstScheduledScripts.DragEnter
        Try
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then
                ' Scripts and folders are accepted on every list except that lstFindScript refuses
                ' folders.
                If CType(e.Data.GetData("System.Windows.Forms.TreeNode", True), TreeNode).ImageIndex = 63 OrElse CType(e.Data.GetData("System.Windows.Forms.TreeNode", True), TreeNode).ImageIndex = 95 Then
                    If TypeOf (sender) Is ListView Then
                        If CType(sender, ListView) Is lstFindScript AndAlso CType(e.Data.GetData("System.Windows.Forms.TreeNode", True), TreeNode).ImageIndex = 95 Then
                            e.Effect = DragDropEffects.None
                        Else
                            e.Effect = DragDropEffects.Move
                        End If
                    Else
                        e.Effect = DragDropEffects.Move
                    End If
                    Exit Sub
                End If
            End If
            If e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) AndAlso CType(e.Data.GetData("System.Windows.Forms.TreeNode", True), TreeNode).ImageIndex = 63 AndAlso TypeOf sender Is LabListView AndAlso CType(sender, LabListView) Is lstFindScript Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        Catch ex As Exception ' Ignore errors on the drag enter
        End Try
    End Sub

    Private Sub Lists_DragOver(sender As Object, e As DragEventArgs) Handles lstRunningScripts.DragOver, lstScriptLogs.DragOver, lstScriptStates.DragOver, lstFindScript.DragOver, lstScheduledScripts.DragOver
        If Not e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True) Then Exit Sub
        If CType(e.Data.GetData("System.Windows.Forms.TreeNode", True), TreeNode).ImageIndex = 63 AndAlso CType(e.Data.GetData("System.Windows.Forms.TreeNode", True), TreeNode).ImageIndex = 95 Then
        Else
            Exit Sub
        End If
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub Lists_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles lstFindScript.ItemDrag
    End Sub

    Private Sub lstScriptLogs_SelectItemChanged(Li As EvvaLin.Interfaces.ILabListView) Handles lstScriptLogs.SelectItemChanged, lstDebug_ScriptLogs.SelectItemChanged
        Try
            Cursor = Cursors.WaitCursor
            Dim txtScriptMessage As TextBox = Nothing
            ' One handler serves both log lists and writes to the text box that belongs to the
            ' list that raised it.
            If Li Is lstScriptLogs Then
                txtScriptMessage = txtScriptLog
            ElseIf Li Is lstDebug_ScriptLogs Then
                txtScriptMessage = txtDebug_ScriptLog
            End If
            If Li.SelectedItems.Count > 0 Then
                txtScriptMessage.Text = Li.SelectedItems.Item(0).SubItems.Item("Script Message").Text
                For Each strScriptID As String In objCache.Scripts.Keys
                    ' Log messages encode IDs as space-delimited tokens. For example, " S12 "
                    ' becomes a tab plus the cached name of script 12; the surrounding spaces stop
                    ' S1 from matching inside S12. Function tokens " F<id> " are replaced with the
                    ' Name entry of the cached function.
                    txtScriptMessage.Text = Replace(txtScriptMessage.Text, " S" & strScriptID & " ", ControlChars.Tab & objCache.Scripts.Item(strScriptID).ToString)
                Next
                For Each intFunctionID As Integer In objCache.Functions.Keys
                    txtScriptMessage.Text = Replace(txtScriptMessage.Text, " F" & intFunctionID & " ", ControlChars.Tab & CType(objCache.Functions.Item(intFunctionID), System.Collections.Hashtable).Item("Name").ToString)
                Next
                ' Expands the short parameter markers into labelled, tab-indented text.
                txtScriptMessage.Text = Replace(txtScriptMessage.Text, "P1:", ControlChars.Tab & "Parameter1: ")
                txtScriptMessage.Text = Replace(txtScriptMessage.Text, "P2:", ControlChars.Tab & "Parameter2: ")
            Else
                txtScriptMessage.Text = ""
            End If

            txtScriptMessage = Nothing
        Catch ex As Exception ' Ignore errors
        Finally
            ' Runs even when a lookup throws and the error is ignored, so the wait cursor is
            ' always cleared.
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

#Region "Splitters"

    Private Sub Splitter_MouseEnter(sender As Object, e As EventArgs) Handles Splitter2.MouseEnter, Splitter3.MouseEnter, Splitter4.MouseEnter, Splitter5.MouseEnter, Splitter1.MouseEnter
        ' Splitters show the highlight color while hovered, and MouseLeave restores the control
        ' color.
        DirectCast(sender, Splitter).BackColor = SystemColors.Highlight
    End Sub

    Private Sub Splitter_MouseLeave(sender As Object, e As EventArgs) Handles Splitter2.MouseLeave, Splitter3.MouseLeave, Splitter4.MouseLeave, Splitter5.MouseLeave, Splitter1.MouseLeave
        DirectCast(sender, Splitter).BackColor = SystemColors.Control
    End Sub

#End Region

End Class
