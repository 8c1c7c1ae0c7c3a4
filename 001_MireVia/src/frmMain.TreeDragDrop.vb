' Handles drops onto the main tree by finding which top-level branch the selected node belongs to
' and applying that branch's move rule. The first segment of the selected node's full path is
' matched against localized root names, so the branch chosen follows the current UI language. Each
' branch checks a permission, writes the new parent or folder to the database, and then shows the
' move in the tree by re-adding or recreating the dragged node under the target. Contact moves
' also notify each contact plugin. Group drops are handed to DragDrop_Groups. An exception that
' escapes the inner handlers is logged, and the form cursor is reset.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The target is taken from the tree's SelectedNode, not from the drop coordinates in e, so
    ''' whichever node is selected when the mouse is released receives the drop.
    ''' </summary>
    Private Sub treeMain_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles treeMain.DragDrop
        Try
            ' This runs before any early exit, so the tree cursor returns to the arrow even when
            ' the drop is ignored.
            Me.treeMain.Cursor = Cursors.Arrow

            ' Only a TreeNode payload is handled, and the True argument also accepts data
            ' convertible to that format; other drops, such as files, leave the tree unchanged.
            If Not (e.Data.GetDataPresent("System.Windows.Forms.TreeNode", True)) Then Exit Sub

            Dim objTree As TreeView = sender
            ' GetData returns Object and is converted to TreeNode here; the node's Tag is later
            ' read as the database ID of the dragged item.
            Dim objSourceNode As TreeNode = e.Data.GetData("System.Windows.Forms.TreeNode")
            Dim objDest As TreeNode = objTree.SelectedNode

            ' Is the selected node nothing?
            If objDest Is Nothing Then Exit Sub

            ' Is the source node any different than the selected node?
            If objDest Is objSourceNode Then Exit Sub

            ' FullPath joins node texts from the root with the tree's path separator, a backslash
            ' by default, so a path like Root\A\B splits into three parts and strArray(0) is the
            ' root's text.
            Dim strFullPath As String = objTree.SelectedNode.FullPath
            ' nDepth is consulted directly only in the Clients branch, where just the value 3
            ' allows a move, and is otherwise passed on to DragDrop_Groups.
            Dim nDepth As Integer = ModMainHelper.NodeDepth(strFullPath)
            Dim strArray() As String = modUtil.SplitString(strFullPath, "\")
            Dim strKey As String = strArray(0)

            ' The case labels are localized strings evaluated at run time; a root whose text
            ' matches none of them falls through, and the drop does nothing.
            Select Case strKey
                Case Me.FormLocalizer.GetString("Global.Contacts")
                    Dim Contact As EvvaLin.Interfaces.IContact
                    ' Without the contact permission this branch does nothing and shows no
                    ' message, unlike the Clients branch.
                    If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CreateUpdateContacts) Then
                        Me.Cursor = Cursors.WaitCursor
                        ' Dropping on the Contacts root detaches the contact by setting client and
                        ' location to zero. Plugin failures are logged per plugin, as in the Clients
                        ' branch.
                        objDB.Execute("Update Contacts Set LocationID=0,ClientID=0 Where ContactID=" & CInt(objSourceNode.Tag))
                        Try
                            ' Each plugin gets contact info reloaded by ID after the update. A
                            ' plugin that throws is logged and the loop moves on, while a failure
                            ' while enumerating the plugins stops the loop.
                            For Each Contact In objPlugin.ContactPlugin
                                Try
                                    Contact.UpdateContact(objPlugin.GetContactInfo(CInt(objSourceNode.Tag)))
                                Catch ex As Exception
                                    LogEvent(String.Format("Plugin Error Updating Contact. Ex: {0}", ex.Message))
                                End Try
                            Next
                        Catch ex As Exception
                            LogEvent(String.Format("Error getting Plugin objects. Ex: {0}", ex.Message))
                        End Try

                        Me.Cursor = Cursors.Default
                        ' This branch does not edit the tree directly; the view is updated through
                        ' refreshNodes with both flags False.
                        Me.refreshNodes(False, False)
                    End If
                Case Me.FormLocalizer.GetString("Global.Clients")
                    Select Case nDepth
                        Case 3
                            ' At depth 3, a target whose text starts with the localized Contacts
                            ' label accepts only dragged nodes with ImageIndex 28.
                            If objTree.SelectedNode.Text.StartsWith(Me.FormLocalizer.GetString("Global.Contacts")) AndAlso objSourceNode.ImageIndex = 28 Then
                                Dim Contact As EvvaLin.Interfaces.IContact
                                If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CreateUpdateContacts) Then
                                    Me.Cursor = Cursors.WaitCursor
                                    ' The contact is tied to the target's parent client with
                                    ' LocationID 0; for example, parent Tag 12 and dragged Tag 40
                                    ' give ClientID=12 for ContactID=40.
                                    objDB.Execute("Update Contacts Set LocationID=0,ClientID=" & CInt(objDest.Parent.Tag) & " Where ContactID=" & CInt(objSourceNode.Tag))
                                    ' Remove detaches the node so it can be re-added under objDest
                                    ' once the plugins have run; its Tag stays readable while it
                                    ' is detached.
                                    objSourceNode.Remove()
                                    Try
                                        For Each Contact In objPlugin.ContactPlugin
                                            Try
                                                Contact.UpdateContact(objPlugin.GetContactInfo(CInt(objSourceNode.Tag)))
                                            Catch ex As Exception
                                                LogEvent(String.Format("Plugin Error Updating Contact. Ex: {0}", ex.Message))
                                            End Try
                                        Next
                                    Catch ex As Exception
                                        LogEvent(String.Format("Error getting Plugin objects. Ex: {0}", ex.Message))
                                    End Try

                                    Me.Cursor = Cursors.Default
                                    objDest.Nodes.Add(objSourceNode)
                                Else
                                    MessageBox.Show("Permissions Denied. No Client Update Permission Set.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                End If
                            Else
                                ' Any other node dropped on a Contacts target is refused. Targets
                                ' whose text starts with the Network label are also excluded from
                                ' computer moves.
                                If objTree.SelectedNode.Text.StartsWith(Me.FormLocalizer.GetString("Global.Contacts")) Then
                                    Exit Sub
                                ElseIf Not objTree.SelectedNode.Text.StartsWith(Me.FormLocalizer.GetString("Global.Network")) And Not objSourceNode.ImageIndex = 28 Then
                                    ' moving a computer
                                    If Not g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.DeployUpdate) Then
                                        MessageBox.Show("Permissions Denied. No Computer Update Permission Set.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        Exit Sub
                                    End If
                                    ' A computer whose ID is in the cached ProbePCs list cannot be
                                    ' moved. This check happens before the user is asked anything.
                                    If objCache.ProbePCs.Contains(CInt(objSourceNode.Tag)) Then
                                        Dim msg As String
                                        ' If the localized template's placeholders don't fit the
                                        ' arguments, String.Format throws and the raw template
                                        ' text is shown instead.
                                        Try
                                            msg = String.Format(Me.FormLocalizer.GetString("InfoCantMoveProbe"), objSourceNode.Text)
                                        Catch ex As Exception
                                            msg = Me.FormLocalizer.GetString("InfoCantMoveProbe")
                                        End Try
                                        ExclamationMessage(msg, "")
                                        Exit Sub
                                    End If

                                    Dim msg2 As String
                                    ' This uses the same fallback: an unformattable template is
                                    ' shown as it stands.
                                    Try
                                        msg2 = String.Format(Me.FormLocalizer.GetString("QuesMoveCompToLocation"), objSourceNode.Text, objDest.Text)
                                    Catch ex As Exception
                                        msg2 = Me.FormLocalizer.GetString("QuesMoveCompToLocation")
                                    End Try

                                    Dim IsProbe As Boolean
                                    Dim Answer As DialogResult = ConfirmMessage(msg2, "")
                                    Dim cancelMoveOperation As Boolean
                                    If Answer = Windows.Forms.DialogResult.Yes Then
                                        cancelMoveOperation = False
                                        ' The ProbeEnabled flag is read from the database for
                                        ' computers not found in the ProbePCs cache. The user can
                                        ' then disable the probe and go on, or cancel the move.
                                        IsProbe = getFlag(CInt(objSourceNode.Tag), modEnums.Flags.ProbeEnabled, objDB)
                                        If IsProbe Then
                                            Dim answer2 As DialogResult = ConfirmMessage(Me.FormLocalizer.GetString("WarnCompIsProbe") & vbNewLine & Me.FormLocalizer.GetString("QuesDisableProbeAndMove"), "")
                                            If answer2 = Windows.Forms.DialogResult.Yes Then
                                                ' Command 110 with parameter "2" is sent for the
                                                ' dragged computer before the move is written; the
                                                ' remaining arguments are fixed values.
                                                modCommands.sendCommand(CInt(objSourceNode.Tag), 110, "2", -1, False, 0, objSourceNode.FullPath, False, False, False, 0, 0, "", "", 0)
                                            Else
                                                cancelMoveOperation = True
                                            End If
                                        End If

                                        If Not cancelMoveOperation Then
                                            ' The tree is updated before the database writes. If a
                                            ' write throws, the outer handler logs it and the node
                                            ' keeps its new place in the tree.
                                            objSourceNode.Remove()
                                            objDest.Nodes.Add(objSourceNode)

                                            ' ClientID comes from the target's parent Tag and
                                            ' LocationID from the target's own Tag, so the target
                                            ' is treated as a location under a client node.
                                            objDB.SQLString = "update computers set ClientID=" & CInt(objDest.Parent.Tag) & ", LocationID=" & CInt(objDest.Tag) & " where ComputerID=" & CInt(objSourceNode.Tag)
                                            objDB.Execute(objDB.SQLString)
                                            ' Each queued 105 command carries a one-character
                                            ' prefix followed by an ID. With client 12 and
                                            ' location 5, the parameters are '212' and '35'.
                                            objDB.Execute("insert into commands (command,parameters,computerid) values(105,'2" & CInt(objDest.Parent.Tag) & "' ," & CInt(objSourceNode.Tag) & ");")
                                            objDB.Execute("insert into commands (command,parameters,computerid) values(105,'3" & CInt(objDest.Tag) & "' ," & CInt(objSourceNode.Tag) & ");")
                                            ' Only ClientID is changed on the computer's product
                                            ' keys.
                                            objDB.Execute("Update ProductKeys Set ClientID=" & CInt(objDest.Parent.Tag) & " Where ComputerID=" & CInt(objSourceNode.Tag))
                                            objSourceNode.EnsureVisible()
                                            ' Selecting the moved node moves the tree's selection
                                            ' away from the location that received the drop.
                                            objTree.SelectedNode = objSourceNode
                                        End If

                                        cancelMoveOperation = False
                                    End If
                                End If
                            End If
                    End Select

                Case Me.FormLocalizer.GetString("Global.Groups")
                    ' DragDrop_Groups receives the same tree, target, dragged node and depth.
                    DragDrop_Groups(objTree, objDest, objSourceNode, nDepth)
                Case Me.FormLocalizer.GetString("Global.Scripts")
                    If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CreateUpdateScripts) Then
                        ' Only targets with ImageIndex 95 and a non-Nothing Tag accept scripts,
                        ' and that Tag becomes the FolderID.
                        If objDest.ImageIndex = 95 And objDest.Tag IsNot Nothing Then
                            ' g_UsingPackedScripts chooses which table holds the script rows.
                            Dim tblName As String = If(g_UsingPackedScripts, "lt_scripts", "scripts")
                            ' The tree changes only when Execute returns -1 or more. A new node
                            ' with the same text, Tag and images is added under the folder, and
                            ' the original is removed, so children of the dragged node are not
                            ' carried across.
                            If objDB.Execute("Update " & tblName & " Set FolderID=" & objDest.Tag.ToString & " Where ScriptID=" & objSourceNode.Tag.ToString & ";") > -1 Then
                                With objDest.Nodes.Add(objSourceNode.Text)
                                    .Tag = objSourceNode.Tag
                                    .SelectedImageIndex = objSourceNode.SelectedImageIndex
                                    .ImageIndex = objSourceNode.ImageIndex
                                End With
                                objSourceNode.Remove()
                            End If
                        End If
                    End If

                Case Me.FormLocalizer.GetString("Global.Searches")
                    If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CreateUpdateSearches) Then
                        ' Searches accept two kinds of target. ImageIndex 100 sets FolderID to the
                        ' target's Tag, and ImageIndex 99 (below) resets FolderID to 0.
                        If objDest.ImageIndex = 100 And objDest.Tag IsNot Nothing Then
                            If objDB.Execute("Update SensorChecks Set FolderID=" & objDest.Tag.ToString & " Where SensID=" & objSourceNode.Tag.ToString & ";") > -1 Then

                                Try
                                    ' The cached search row gets the same folder so RSSearches
                                    ' matches the database. A missing row makes First throw, and
                                    ' the empty Catch skips the cache update.
                                    objCache.RSSearches.Tables(0).Select("sensID = " & objSourceNode.Tag.ToString).First().Item("FolderId") = CInt(objDest.Tag)
                                Catch
                                End Try

                                With objDest.Nodes.Add(objSourceNode.Text)
                                    .Tag = objSourceNode.Tag
                                    .SelectedImageIndex = objSourceNode.SelectedImageIndex
                                    .ImageIndex = objSourceNode.ImageIndex
                                End With

                                objSourceNode.Remove()
                            End If

                        ElseIf objDest.ImageIndex = 99 And objDest.Tag IsNot Nothing Then
                            If objDB.Execute("Update SensorChecks Set FolderID=0 Where SensID=" & objSourceNode.Tag.ToString & ";") > -1 Then
                                Dim nIndex As Integer = -1
                                Try
                                    ' The cache row is set to folder 0 in step with the database
                                    ' update just above.
                                    objCache.RSSearches.Tables(0).Select("sensID = " & objSourceNode.Tag.ToString).First().Item("FolderId") = 0
                                Catch
                                End Try
                                Try
                                    ' The new node is inserted before the first child whose
                                    ' ImageIndex is not 99, so children with ImageIndex 99 stay at
                                    ' the top. With no such child, First throws, nIndex stays -1
                                    ' and the node is appended. The cache update runs before this
                                    ' lookup in its own Try, so it does not depend on such a child.
                                    nIndex = objDest.Nodes.Cast(Of TreeNode).Where(Function(treenode As TreeNode) treenode.ImageIndex <> 99).First.Index
                                Catch
                                End Try

                                If nIndex <> -1 Then
                                    ' Insert shifts the child at nIndex and later ones down. For
                                    ' example, children with images [99, 99, 100] give nIndex 2,
                                    ' and the new node becomes the third child.
                                    With objDest.Nodes.Insert(nIndex, objSourceNode.Text)
                                        .Tag = objSourceNode.Tag
                                        .SelectedImageIndex = objSourceNode.SelectedImageIndex
                                        .ImageIndex = objSourceNode.ImageIndex
                                    End With

                                Else
                                    With objDest.Nodes.Add(objSourceNode.Text)
                                        .Tag = objSourceNode.Tag
                                        .SelectedImageIndex = objSourceNode.SelectedImageIndex
                                        .ImageIndex = objSourceNode.ImageIndex
                                    End With

                                End If

                                ' The original is removed only after its copy has been placed
                                ' under the target.
                                objSourceNode.Remove()

                            End If
                        End If
                    End If

                ' Under Admin, the dragged node's ImageIndex picks the table: 20 updates Reports,
                ' 15 updates Users, and any other value does nothing. Unlike Scripts and Searches,
                ' the target's ImageIndex is not checked, only that its Tag is set.
                Case Me.FormLocalizer.GetString("Global.Admin")
                    ' reports/tasks
                    If objSourceNode.ImageIndex = 20 Then
                        If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CreateUpdateReports) Then
                            If objDest.Tag IsNot Nothing Then
                                ' This uses the same copy-and-remove pattern as Scripts, applied
                                ' only when Execute returns -1 or more.
                                If objDB.Execute("Update Reports Set FolderID=" & objDest.Tag.ToString & " Where ReportID=" & objSourceNode.Tag.ToString & ";") > -1 Then
                                    With objDest.Nodes.Add(objSourceNode.Text)
                                        .Tag = objSourceNode.Tag
                                        .SelectedImageIndex = objSourceNode.SelectedImageIndex
                                        .ImageIndex = objSourceNode.ImageIndex
                                    End With
                                    objSourceNode.Remove()
                                End If
                            End If
                        End If
                        ' user/administrator
                    ElseIf objSourceNode.ImageIndex = 15 Then
                        If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CreateUpdateUsers) Then
                            If objDest.Tag IsNot Nothing Then
                                ' Users follow the same pattern, keyed by UserID and gated on the
                                ' user permission.
                                If objDB.Execute("Update Users Set FolderID=" & objDest.Tag.ToString & " Where UserID=" & objSourceNode.Tag.ToString & ";") > -1 Then
                                    With objDest.Nodes.Add(objSourceNode.Text)
                                        .Tag = objSourceNode.Tag
                                        .SelectedImageIndex = objSourceNode.SelectedImageIndex
                                        .ImageIndex = objSourceNode.ImageIndex
                                    End With
                                    objSourceNode.Remove()
                                End If
                            End If
                        End If
                    End If

            End Select

        Catch ex As Exception
            ' Only the exception message is logged. The form cursor is reset here because a
            ' failure after the WaitCursor was set would otherwise leave it showing.
            LogEvent(String.Format("Error performing DragDrop operation. Ex: {0}", ex.Message))
            Me.Cursor = Cursors.Default
        End Try

    End Sub

End Class
