Option Strict Off

Imports System.ServiceProcess
Imports System.Text.RegularExpressions
Imports EvvaLinCommon

Partial Public Class frmMain

#Region "Event Handlers"


    ''' <summary>
    ''' Handles every tree context-menu command. The branch is chosen by the node's FullPath prefix,
    ''' so more specific prefixes must be tested first: "Groups\" before "Groups", "Scripts\" before
    ''' "Scripts", and searches with the listed images before other search nodes.
    ''' </summary>
    Private Sub TreeEdit(sender As Object, e As EventArgs)
        Try
            Dim mnuItem As MenuItem
            Dim Node As TreeNode

            mnuItem = DirectCast(sender, MenuItem)
            Node = getSelectedNode(sender, e)
            ' This branch is for nodes below the Groups root. The root itself is handled by the
            ' later "Global.Groups" branch.
            If Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Groups") & "\") Then 'Groups Folder
                ' Only tagged nodes with these image indexes are treated as groups. 37 is the
                ' index given to new group nodes below. Other tagged nodes here reach only the Del
                ' branch.
                If (Node.ImageIndex = 37 Or Node.ImageIndex = 31 Or Node.ImageIndex = 30 Or Node.ImageIndex = 166 Or Node.ImageIndex = 167 Or Node.ImageIndex = 168) And Node.Tag IsNot Nothing Then
                    Dim iDepth As Integer = NodeDepth(Node.FullPath)
                    Select Case True
                        Case mnuItem.Text.StartsWith("Edit Template")
                            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SystemGroupsTab) Then Return
                            ' If the group row is missing, the "-9999" default becomes the
                            ' FIND_IN_SET list, so only the selected ID itself is searched.
                            Dim sParents As String = objDB.GetValue("Select Parents From MasterGroups Where GroupID=" & Node.Tag.ToString, "-9999")
                            Dim sTemp As String = sParents.TrimStart(",".ToCharArray)
                            Dim arrGroups As String = sTemp.TrimEnd(",".ToCharArray)
                            ' Parents is stored wrapped in commas, for example ",1,5,". Trimming
                            ' gives "1,5", and appending the selected ID gives "1,5,12" for
                            ' FIND_IN_SET. The template comes from the deepest group on that path
                            ' with Template > 0. When nothing matches, the "0" default makes CInt
                            ' 0 and shows ErrNoTemplate.
                            Dim strTemplateID As String = objDB.GetValue("Select Template From  MasterGroups  where mastergroups.template>0 and FIND_IN_SET(MasterGroups.GroupID,'" & arrGroups & "," & Node.Tag.ToString & "') order by depth desc limit 1", "0")
                            If CInt(strTemplateID) > 0 Then
                                objFrmMain.OpenWindow_Templates(Nothing, Nothing, CInt(strTemplateID), 0)
                            Else
                                ExclamationMessage(FormLocalizer.GetString("ErrNoTemplate"), "")
                            End If
                        Case mnuItem.Text.StartsWith("Edit Schedule")
                            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SystemGroupsTab) Then Return
                            Dim sParents As String = objDB.GetValue("Select Parents From MasterGroups Where GroupID=" & Node.Tag.ToString, "-9999")
                            Dim sTemp As String = sParents.TrimStart(",".ToCharArray)
                            Dim arrGroups As String = sTemp.TrimEnd(",".ToCharArray)
                            Dim strTemplateID As String = objDB.GetValue("Select Template From  MasterGroups  where mastergroups.template>0 and FIND_IN_SET(MasterGroups.GroupID,'" & arrGroups & "," & Node.Tag.ToString & "') order by depth desc limit 1", "0")
                            If CInt(strTemplateID) > 0 Then
                                Dim strSchd As String = objDB.GetValue("Select ScheduleID from Templates Where TemplateID=" & strTemplateID, "-9999")
                                If CInt(strSchd) > 0 Then
                                    objFrmMain.OpenWindow_Schedule(Nothing, Nothing, CInt(strSchd))
                                Else
                                    ExclamationMessage(FormLocalizer.GetString("ErrNoSchedule"), "")
                                End If
                            Else
                                ExclamationMessage(FormLocalizer.GetString("ErrNoTemplate"), "")
                            End If
                        Case mnuItem.Text.StartsWith("Add Clients")
                            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SystemGroupsTab) Then Return
                            Dim frmNewNode As New frmNewGroups(CInt(Node.Tag.ToString), 1)
                            If frmNewNode.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                                Dim frmAddSearch As frmNewGroups = Nothing
                                ' frmAddSearch stays Nothing unless this dialog is shown.
                                ' chkSearch is reset to the dialog result, so the later loops over
                                ' frmAddSearch run only when it was created and accepted.
                                If frmNewNode.chkSearch.Checked Then
                                    frmAddSearch = New frmNewGroups(0, 3)
                                    If frmAddSearch.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                                        frmNewNode.chkSearch.Checked = True
                                    Else
                                        frmNewNode.chkSearch.Checked = False
                                    End If
                                End If
                                Dim strName, strID As String
                                Dim nNew As Integer
                                Dim strControl As String
                                ' This raises the server's GROUP_CONCAT limit so the permission
                                ' VALUES list built below is not cut short. It is repeated before
                                ' each such query.
                                objDB.Execute("SET group_concat_max_len=10000;")
                                Me.Cursor = Cursors.WaitCursor
                                For Each strSelect As String In frmNewNode.lstSelections.SelectedItems
                                    ' Each list item is the name, then Chr(0), then the ID. For
                                    ' example, "Acme" & Chr(0) & "42" gives name "Acme" and ID
                                    ' "42". An item without Chr(0) makes Substring throw, and the
                                    ' outer Try catches it.
                                    strName = strSelect.Substring(0, strSelect.IndexOf(Chr(0)))
                                    strID = strSelect.Substring(strSelect.IndexOf(Chr(0)) + 1)
                                    ' Backslashes and single quotes are escaped because the name
                                    ' is placed inside a quoted MySQL literal.
                                    strName = strName.Replace("\", "\\").Replace("'", "''")
                                    ' The new client group copies the selected group's row. Its
                                    ' Parents is the parent's Parents plus the parent ID, FullName
                                    ' is the parent's plus "." and the name, Children starts as
                                    ' the empty list ",", and GroupType is inherited. For example,
                                    ' a parent with Parents ",1,5," and GroupID 12 gives the child
                                    ' ",1,5,12,". The returned value is used as the new GroupID,
                                    ' and zero or less skips all follow-up for this selection.
                                    nNew = objDB.ExecuteSQLL("Insert into MasterGroups (ParentID,Parents,Name,Depth,fullname,Children,GroupType,Master,`GUID`) (select GroupID,COnvert(CONCAT(Parents,GroupID,',') using latin1),'" & strName & "'," & iDepth - 1 & ",Convert(CONCAT(Fullname,'." & strName & "') using latin1),',',GroupType,2,uuid() from MasterGroups where GroupID=" & Node.Tag.ToString & ");")
                                    If nNew > 0 Then
                                        strControl = "1"
                                        ' Control stays positive only when sync is checked and
                                        ' neither search nor location is checked. Otherwise it is
                                        ' stored negated.
                                        If frmNewNode.chkSync.Checked = False Or frmNewNode.chkSearch.Checked = True Or frmNewNode.chkLocation.Checked = True Then strControl = "-" & strControl
                                        objDB.Execute("Update MasterGroups Set Control=" & strControl & ",ControlID=" & strID & " Where GroupID=" & nNew & ";")
                                        ' Every ancestor named in the new row's Parents gets the
                                        ' new ID appended to its Children, so each ancestor's
                                        ' Children lists all of its descendants. Parents is read
                                        ' back from the inserted row, so this must run after the
                                        ' insert. For example, Parents ",1,5,12," makes "1,5,12",
                                        ' and groups 1, 5 and 12 each gain "nNew,".
                                        objDB.Execute("Update MasterGroups Set Children=CONCAT(Children,'" & nNew & ",')  Where FIND_IN_SET(GroupID,'" & objDB.GetValue("Select Parents from MasterGroups where groupID=" & nNew & ";", "-9999").TrimStart(",".ToCharArray).TrimEnd(",".ToCharArray) & "');")
                                        If frmNewNode.chkPerm.Checked = True Then
                                            objDB.Execute("SET group_concat_max_len=10000;")
                                            Dim strOldPerm As String = objDB.GetValue("Select Permissions From Clients Where ClientID=" & strID, "-9999")
                                            ' The new PermID is one above the current maximum and
                                            ' is read before the copied rows are inserted.
                                            Dim strNewPerm As String = objDB.GetValue("Select MAX(PermID)+1 from Permissions;", "-9999")
                                            ' GROUP_CONCAT turns every permission row of the
                                            ' client into a ready VALUES list. For example, two
                                            ' rows give "(77,3,1),(77,4,0)" with 77 as the new
                                            ' PermID.
                                            Dim strQuery As String = objDB.GetValue("Select GROUP_CONCAT(concat('(" & strNewPerm & ",',ClassID,',',Permission,')'))  From Permissions Where PermID=" & strOldPerm, "-9999")
                                            ' The copy and the group's Permissions update run only
                                            ' when the lookup did not return the "-9999" default.
                                            If strQuery <> "-9999" Then
                                                objDB.Execute("Insert Into Permissions (PermID,ClassID,Permission) Values " & strQuery)
                                                objDB.Execute("Update MasterGroups Set Permissions=" & strNewPerm & " Where GroupID=" & nNew)
                                            End If
                                        End If

                                        ' Without locations, search groups go straight under the
                                        ' client group. With locations they are added under each
                                        ' location group further down.
                                        If frmNewNode.chkSearch.Checked = True And frmNewNode.chkLocation.Checked = False Then
                                            For Each strSrchSelect As String In frmAddSearch.lstSelections.SelectedItems
                                                Dim strSrchName, strSrchID As String
                                                strSrchName = strSrchSelect.Substring(0, strSrchSelect.IndexOf(Chr(0)))
                                                strSrchID = strSrchSelect.Substring(strSrchSelect.IndexOf(Chr(0)) + 1)
                                                strSrchName = strSrchName.Replace("\", "\\").Replace("'", "''")
                                                Dim nS As Integer
                                                nS = objDB.ExecuteSQLL("Insert into MasterGroups (ParentID,Parents,Name,Depth,fullname,Children,GroupType,`GUID`) (select GroupID,CONVERT(CONCAT(Parents,GroupID,',') using latin1),'" & strSrchName & "'," & iDepth & ",CONVERT(CONCAT(Fullname,'." & strSrchName & "') using latin1),',',GroupType,uuid() from MasterGroups where GroupID=" & nNew & ");")
                                                If nS > 0 Then
                                                    Dim strLTP As String = "1"
                                                    Dim strMast As String = "1"
                                                    ' The stored LimitToParent and Master are fixed at 1
                                                    ' here. The dialog's Master state and Limit value
                                                    ' reach only SearchGroupAdd.
                                                    objDB.Execute("Update MasterGroups Set AutoJoinScript=" & strSrchID & ",LimitToParent=" & strLTP & ",Master=" & strMast & " Where GroupID=" & nS & ";")
                                                    objDB.Execute("Update MasterGroups Set Children=CONCAT(Children,'" & nS & ",')  Where FIND_IN_SET(GroupID,'" & objDB.GetValue("Select Parents from MasterGroups where groupID=" & nS & ";", "-9999").TrimStart(",".ToCharArray).TrimEnd(",".ToCharArray) & "');")
                                                    SearchGroupAdd(strSrchID, nS, frmAddSearch.chkMaster.CheckState, frmAddSearch.chkLimit.Checked, objDB)
                                                End If
                                            Next
                                        Else
                                            ''If class Location add Locations else Add Clients
                                            If frmNewNode.chkLocation.Checked Then
                                                ' Location groups use Control 2, negated when sync
                                                ' is unchecked. ControlID then holds the LocationID.
                                                strControl = "2"
                                                If frmNewNode.chkSync.Checked = False Then strControl = "-" & strControl
                                                Dim dsC As DataSet = objDB.ExecuteDataTable("Select LocationID,Name from Locations Where ClientID=" & strID)
                                                If dsC IsNot Nothing Then
                                                    If dsC.Tables(0).Rows.Count > 0 Then
                                                        For Each dr As DataRow In dsC.Tables(0).Rows
                                                            Dim strLocName As String = dr.Item("Name").ToString.Replace("\", "\\").Replace("'", "''")
                                                            Dim nC As Integer
                                                            nC = objDB.ExecuteSQLL("Insert into MasterGroups (ParentID,Parents,Name,Depth,fullname,Children,GroupType,Master,`GUID`) (select GroupID,CONVERT(CONCAT(Parents,GroupID,',') using latin1),'" & strLocName & "'," & iDepth & ",Convert(CONCAT(Fullname,'." & strLocName & "') using latin1),',',GroupType,2,uuid() from MasterGroups where GroupID=" & nNew & ");")
                                                            If nC > 0 Then
                                                                objDB.Execute("Update MasterGroups Set Control=" & strControl & ",ControlID=" & dr.Item("LocationID").ToString & " Where GroupID=" & nC & ";")
                                                                objDB.Execute("Update MasterGroups Set Children=CONCAT(Children,'" & nC & ",')  Where FIND_IN_SET(GroupID,'" & objDB.GetValue("Select Parents from MasterGroups where groupID=" & nC & ";", "-9999").TrimStart(",".ToCharArray).TrimEnd(",".ToCharArray) & "');")
                                                                ' This fills the location group with the computers
                                                                ' currently at that location. INSERT IGNORE skips
                                                                ' rows that would duplicate a key.
                                                                objDB.Execute("insert ignore into SubGroups (GroupID,ComputerID) (SELECT " & nC & ",Computers.ComputerID From Computers where LocationID=" & dr.Item("LocationID").ToString & ");")
                                                                ' A row is queued in dbaseagentcontrol after
                                                                ' membership changes. The same row is queued in the
                                                                ' branch without locations.
                                                                objDB.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (16, '');")

                                                                If frmNewNode.chkSearch.Checked = True Then
                                                                    For Each strSrchSelect As String In frmAddSearch.lstSelections.SelectedItems
                                                                        Dim strSrchName, strSrchID As String
                                                                        strSrchName = strSrchSelect.Substring(0, strSrchSelect.IndexOf(Chr(0)))
                                                                        strSrchID = strSrchSelect.Substring(strSrchSelect.IndexOf(Chr(0)) + 1)
                                                                        strSrchName = strSrchName.Replace("\", "\\").Replace("'", "''")
                                                                        Dim nS As Integer
                                                                        ' Search groups under a location sit one level
                                                                        ' deeper than the location group, at iDepth + 1.
                                                                        nS = objDB.ExecuteSQLL("Insert into MasterGroups (ParentID,Parents,Name,Depth,fullname,Children,GroupType,`GUID`) (select GroupID,CONVERT(CONCAT(Parents,GroupID,',') using latin1),'" & strSrchName & "'," & iDepth + 1 & ",CONVERT(CONCAT(Fullname,'." & strSrchName & "') using latin1),',',GroupType,uuid() from MasterGroups where GroupID=" & nC & ");")
                                                                        If nS > 0 Then
                                                                            ' Here LimitToParent and Master are always 1 and 0,
                                                                            ' and SearchGroupAdd gets the matching fixed values.
                                                                            objDB.Execute("Update MasterGroups Set AutoJoinScript=" & strSrchID & ",LimitToParent=1,Master=0 Where GroupID=" & nS & ";")
                                                                            objDB.Execute("Update MasterGroups Set Children=CONCAT(Children,'" & nS & ",')  Where FIND_IN_SET(GroupID,'" & objDB.GetValue("Select Parents from MasterGroups where groupID=" & nS & ";", "-9999").TrimStart(",".ToCharArray).TrimEnd(",".ToCharArray) & "');")
                                                                            SearchGroupAdd(strSrchID, nS, 1, True, objDB)
                                                                        End If
                                                                    Next
                                                                End If
                                                            End If
                                                        Next
                                                    End If
                                                    Try
                                                        dsC.Dispose()
                                                    Catch
                                                    End Try
                                                    dsC = Nothing
                                                End If
                                            Else
                                                ' Without locations, the client group takes every
                                                ' computer of that client directly.
                                                objDB.Execute("insert ignore into SubGroups (GroupID,ComputerID) (SELECT " & nNew & ",Computers.ComputerID From Computers where ClientID=" & strID & ");")
                                                objDB.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (16, '');")
                                            End If
                                        End If

                                    End If

                                Next
                                ' The tree is refreshed once, after all selections are processed.
                                refreshNodes(True, False)
                                Me.Cursor = Cursors.Default
                            End If
                        Case mnuItem.Text.StartsWith("Add Searches")
                            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SystemGroupsTab) Then Return
                            Dim frmAS As New frmNewGroups(CInt(Node.Tag.ToString), 2)
                            If frmAS.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                                Dim strName, strID As String
                                Dim nNew As Integer
                                For Each strSelect As String In frmAS.lstSelections.SelectedItems
                                    strName = strSelect.Substring(0, strSelect.IndexOf(Chr(0)))
                                    strID = strSelect.Substring(strSelect.IndexOf(Chr(0)) + 1)
                                    strName = strName.Replace("\", "\\").Replace("'", "''")
                                    ' Search groups added here sit directly under the selected
                                    ' group and use iDepth - 1 as their Depth.
                                    nNew = objDB.ExecuteSQLL("Insert into MasterGroups (ParentID,Parents,Name,Depth,fullname,Children,GroupType,`Guid`) (select GroupID,CONVERT(CONCAT(Parents,GroupID,',') using latin1),'" & strName & "'," & iDepth - 1 & ",CONVERT(CONCAT(Fullname,'." & strName & "') using latin1),',',GroupType,uuid() from MasterGroups where GroupID=" & CInt(Node.Tag.ToString) & ");")
                                    If nNew > 0 Then
                                        Dim strLMP As String = "0"
                                        Dim strMast As String = "0"
                                        If frmAS.chkLimit.Checked = True Then strLMP = "1"
                                        If frmAS.chkMaster.Checked = True Then strMast = "1"
                                        objDB.Execute("Update MasterGroups Set AutoJoinScript=" & strID & ",LimitToParent=" & strLMP & ",Master=" & strMast & " Where GroupID=" & nNew & ";")
                                        objDB.Execute("Update MasterGroups Set Children=CONCAT(Children,'" & nNew & ",')  Where FIND_IN_SET(GroupID,'" & objDB.GetValue("Select Parents from MasterGroups where groupID=" & nNew & ";", "-9999").TrimStart(",".ToCharArray).TrimEnd(",".ToCharArray) & "');")
                                        ' SearchGroupAdd receives the checkbox state as well as
                                        ' the 0/1 values already stored on the row.
                                        SearchGroupAdd(strID, nNew, frmAS.chkMaster.CheckState, frmAS.chkLimit.Checked, objDB)
                                    End If

                                Next
                                refreshNodes(True, False)
                            End If
                        Case mnuItem.Text.StartsWith("Add Group")
                            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SystemGroupsTab_AddGroup) Then Return
                            Dim nNew As Integer = objDB.ExecuteSQLL("Insert into MasterGroups (ParentID,Parents,Name,Depth,fullname,Children,GroupType,`GUID`) (select GroupID,CONVERT(CONCAT(Parents,GroupID,',') using latin1),'" & CheckString(FormLocalizer.GetString("Global.NewGroup"), "", True) & "'," & iDepth - 1 & ",CONVERT(CONCAT(Fullname,'." & CheckString(FormLocalizer.GetString("Global.NewGroup"), "", True) & "') using latin1),',',GroupType,uuid() from MasterGroups where GroupID=" & Node.Tag.ToString & ");")
                            If nNew > 0 Then
                                objDB.Execute("Update MasterGroups Set Children=CONCAT(Children,'" & nNew & ",')  Where FIND_IN_SET(GroupID,'" & objDB.GetValue("Select Parents from MasterGroups where groupID=" & nNew & ";", "-9999").TrimStart(",".ToCharArray).TrimEnd(",".ToCharArray) & "');")
                                ' The node is added locally instead of refreshing the tree. It
                                ' gets image 37 so the check above recognises it as a group, and
                                ' it is registered in the cache under its new ID.
                                Node.Expand()
                                Node = Node.Nodes.Add(FormLocalizer.GetString("Global.NewGroup"))
                                With Node
                                    .Tag = nNew
                                    .ImageIndex = 37
                                    .SelectedImageIndex = 37
                                    .EnsureVisible()
                                End With
                                objCache.Groups.Add(nNew, FormLocalizer.GetString("Global.NewGroup"))
                                objCache.AddNode(nNew, clsCache.NodeType.Groups, Node)
                                treeMain.SelectedNode = Node
                                ' BeginEdit lets the placeholder name be renamed at once.
                                Node.BeginEdit()
                                g_Audit.AuditAction("New Group", 38, nNew, objDB, "")
                            End If
                        Case mnuItem.Text.StartsWith("Delete Group")
                            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SystemGroupsTab_DeleteGroup) Then Return
                            ' The group is deleted only when no Location references it. If the
                            ' count lookup fails, its "-9999" default also blocks the delete.
                            If CInt(objDB.GetValue("Select Count(*) from Locations where GroupID=" & Node.Tag.ToString, "-9999")) = 0 Then
                                ' The tree node is removed only when DeleteGroup reports success.
                                If DeleteGroup(CInt(Node.Tag), Node.Text) Then Node.Remove()
                            Else
                                ExclamationMessage(FormLocalizer.GetString("InfoDeleteGroup"), "")
                            End If
                        Case mnuItem.Text.StartsWith("Edit Group")
                            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SystemGroupsTab) Then Return
                            objFrmMain.OpenWindow_Group(Nothing, Nothing, CInt(Node.Tag))
                        Case mnuItem.Text.StartsWith("Rename Group")
                            TreeLabelEdit = True
                            ' A parenthesised number is stripped before editing. For example,
                            ' "Servers (12)" becomes "Servers".
                            Node.Text = Regex.Replace(Node.Text, "\(\d+\)", "").Trim
                            Node.BeginEdit()
                    End Select

                ElseIf mnuItem.Text.Substring(0, 3) = "Del" And Node.ImageIndex <> 85 Then
                    ' Deleting removes only the computer's membership in the parent group, using
                    ' the parent's Tag as GroupID and the node's Tag as ComputerID. Computer rows
                    ' are not touched.
                    objDB.Execute("Delete From SubGroups Where GroupID=" & Node.Parent.Tag.ToString & " and ComputerID=" & Node.Tag.ToString)
                    Node.Remove()
                End If
            ElseIf Node.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Admin", "Global.Users")) Then
                ' Commands are matched on the first three characters of the menu text. Text
                ' shorter than three characters makes Substring throw into the outer Catch.
                Select Case mnuItem.Text.Substring(0, 3)
                    Case "Add"
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SystemUsersTab) Then Return
                        Dim intRet As Integer = objDB.ExecuteSQLL("Insert Into userfolders (Name) values('" & CheckString(FormLocalizer.GetString("Global.NewFolder"), "", True) & "');")
                        If intRet > 0 Then
                            Node = Node.Nodes.Add(FormLocalizer.GetString("Global.NewFolder"))
                            With Node
                                .Tag = intRet
                                .ImageIndex = 93
                                .SelectedImageIndex = 93
                                .EnsureVisible()
                            End With
                            treeMain.SelectedNode = Node
                            Node.BeginEdit()
                        End If
                        Node.Expand()
                    Case "Del"
                        ' A folder is deleted only when it has no child nodes at any depth.
                        If Node.GetNodeCount(True) = 0 Then
                            If ConfirmMessage(FormLocalizer.GetString("QuesDeleteUserFolder"), "") = Windows.Forms.DialogResult.Yes Then
                                objDB.Execute("Delete From UserFolders Where " & "FolderID =" & Node.Tag.ToString & ";")
                                Node.Remove()
                            End If
                        Else
                            ExclamationMessage(FormLocalizer.GetString("InfoDeleteUserFolder"), "")
                        End If
                    Case "Ren"
                        TreeLabelEdit = True
                        Node.BeginEdit()
                End Select

            ElseIf Node.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Admin", "Global.Reports")) Then
                ' Every report-folder command needs the Reports permission.
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltReports) Then Return
                Select Case mnuItem.Text.Substring(0, 3)
                    Case "Add"
                        Dim iDepth As Integer = NodeDepth(Node.FullPath)
                        Dim nNew As Integer = objDB.ExecuteSQLL("Insert into ReportFolders (Name) Values('" & CheckString(FormLocalizer.GetString("Global.NewFolder"), "", True) & "');")
                        If nNew > 0 Then
                            Node.Expand()
                            Node = Node.Nodes.Add(FormLocalizer.GetString("Global.NewFolder"))
                            With Node
                                .Tag = nNew
                                .ImageIndex = 97
                                .SelectedImageIndex = 97
                                .EnsureVisible()
                            End With
                            treeMain.SelectedNode = Node
                            Node.BeginEdit()
                        End If

                    Case "Del"
                        If Node.GetNodeCount(True) = 0 Then
                            If ConfirmMessage(FormLocalizer.GetString("QuesDeleteReportFolder"), "") = Windows.Forms.DialogResult.Yes Then
                                objDB.Execute("Delete From ReportFolders Where FolderID =" & Node.Tag.ToString & ";")
                                Node.Remove()
                            End If
                        Else
                            ExclamationMessage(FormLocalizer.GetString("InfoDeleteReportFolder"), "")
                        End If
                    Case "Ren"
                        TreeLabelEdit = True
                        Node.BeginEdit()
                End Select
            ElseIf Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Groups")) Then
                Select Case True
                    Case mnuItem.Text.StartsWith("Add Clients")
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SystemGroupsTab) Then Return
                        Dim frmNewNode As New frmNewGroups(0, 1)
                        If frmNewNode.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                        End If
                    Case mnuItem.Text.StartsWith("Add Searches")
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SystemGroupsTab) Then Return
                        Dim frmAS As New frmNewGroups(0, 2)
                        If frmAS.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then

                        End If
                    Case mnuItem.Text.StartsWith("Add Group")
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SystemGroupsTab_AddGroup) Then Return
                        ' A top-level group has ParentID 0 and Depth 0, with Parents and Children
                        ' both set to the empty list ",". Its children's Parents therefore start
                        ' as ",nNew,".
                        Dim nNew As Integer = objDB.ExecuteSQLL("Insert Into MasterGroups (ParentID,Name,Depth,fullname,Parents,Children,`GUID`) values(0,'" & CheckString(FormLocalizer.GetString("Global.NewGroup"), "", True) & "',0,'" & CheckString(FormLocalizer.GetString("Global.NewGroup"), "", True) & "',',',',',uuid());")
                        If nNew > 0 Then
                            Node = Node.Nodes.Add(FormLocalizer.GetString("Global.NewGroup"))
                            With Node
                                .Tag = nNew
                                .ImageIndex = 37
                                .SelectedImageIndex = 37
                                .EnsureVisible()
                            End With
                            treeMain.SelectedNode = Node
                            Node.BeginEdit()
                            ' The new ID joins AccessGroupIDList so the current session can reach
                            ' the group without reloading permissions.
                            g_Permissions.AccessGroupIDList.Add(nNew)
                            objCache.Groups.Add(nNew, FormLocalizer.GetString("Global.NewGroup"))
                            objCache.AddNode(nNew, clsCache.NodeType.Groups, Node)
                            g_Audit.AuditAction("New Group", 38, nNew, objDB, "")
                        End If
                End Select
                Return
            ElseIf Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Clients") & "\") Then

            ElseIf Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Clients")) Then

            ElseIf Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Searches")) And (Node.ImageIndex = 191 Or Node.ImageIndex = 192 Or Node.ImageIndex = 193) Then
                Select Case mnuItem.Text.Substring(0, 3)
                    Case "Del"
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SearchDBTab_Delete) Then Return
                        DeleteSearch(CInt(Node.Tag))
                    Case "Ren"
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SearchDBTab_Rename) Then Return
                        TreeLabelEdit = True
                        Node.BeginEdit()
                    Case ""
                        Return
                End Select
            ElseIf Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Searches")) Then
                Select Case mnuItem.Text.Substring(0, 3)
                    Case "Add"
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SearchDBTab_Rename) Then Return
                        Dim nNew As Integer = objDB.ExecuteSQLL("Insert into SearchFolders (Name) Values('" & FormLocalizer.GetString("Global.NewFolder") & "');")
                        If nNew > 0 Then
                            Node.Expand()
                            Node = Node.Nodes.Add(FormLocalizer.GetString("Global.NewFolder"))
                            With Node
                                .Tag = nNew
                                .ImageIndex = 100
                                .SelectedImageIndex = 100
                                .EnsureVisible()
                            End With
                            treeMain.SelectedNode = Node
                            Node.BeginEdit()
                        End If
                    Case "Del"
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SearchDBTab_Delete) Then Return
                        If Node.GetNodeCount(True) = 0 Then
                            If ConfirmMessage(FormLocalizer.GetString("QuesDeleteSearchFolder"), "") = Windows.Forms.DialogResult.Yes Then
                                objDB.Execute("Delete From SearchFolders Where " & "FolderID =" & Node.Tag.ToString & ";")
                                Node.Remove()
                            End If
                        Else
                            ExclamationMessage(FormLocalizer.GetString("InfoDeleteSearchFolder"), "")
                        End If
                    Case "Ren"
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SearchDBTab_Rename) Then Return
                        TreeLabelEdit = True
                        Node.BeginEdit()
                End Select

            ElseIf Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Scripts") & "\") Then
                ' Every command under a script folder needs the Scripts tab permission.
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_ScriptsTab) Then Return
                Select Case mnuItem.Text.Substring(0, 3)
                    Case "Add"
                        Dim iDepth As Integer = NodeDepth(Node.FullPath)
                        ' The new folder's ParentID is the selected folder's Tag.
                        Dim nNew As Integer = objDB.ExecuteSQLL("Insert into ScriptFolders (ParentID,Name) Values(" & Node.Tag.ToString & ",'" & FormLocalizer.GetString("Global.NewFolder") & "');")
                        If nNew > 0 Then
                            Node.Expand()
                            Node = Node.Nodes.Add(FormLocalizer.GetString("Global.NewFolder"))
                            With Node
                                .Tag = nNew
                                .ImageIndex = 95
                                .SelectedImageIndex = 95
                                .EnsureVisible()
                            End With
                            treeMain.SelectedNode = Node
                            Node.BeginEdit()
                        End If
                    Case "Del"
                        ' The tree is fully rebuilt only when DeleteScriptFolder reports success.
                        If DeleteScriptFolder(Node) Then
                            FullTreeRefresh()
                        End If
                    Case "Cop"
                        Dim nNew As Integer
                        ' Packed scripts are copied as one LT_Scripts row. The other path copies
                        ' the Scripts header and then its ScriptSteps.
                        If g_UsingPackedScripts Then
                            Dim ps As New clsPackedScript
                            Dim bOK As Boolean = False

                            Dim dsS As DataSet = objDB.ExecuteDataTable("SELECT * from LT_Scripts where ScriptID=" + Node.Tag.ToString)
                            ' Any exception while loading is logged and handled the same as a
                            ' missing row: an error is shown and nothing is copied.
                            Try
                                If ((dsS.Tables.Count > 0) AndAlso (dsS.Tables(0).Rows.Count > 0)) Then
                                    If (ps.LoadFromDataRow(dsS.Tables(0).Rows(0))) Then bOK = True
                                End If
                            Catch ex As Exception
                                LogEvent("Error loading script:" + ex.Message)
                            End Try

                            If (Not bOK) Then
                                MessageBox.Show(FormLocalizer.GetString("ErrScriptLoad"))
                                Return
                            End If

                            ' Encrypted scripts are not copied.
                            If (ps.IsEncrypted) Then
                                MessageBox.Show(FormLocalizer.GetString("InfoScriptEncrypt"))
                                Return
                            End If

                            ' The GUID comes from the server's UUID(). A result shorter than 10
                            ' characters, including the 5-character "-9999" default, stops the
                            ' copy.
                            Dim sNewGuid As String = objDB.GetValue("SELECT UUID()", "-9999")
                            If (sNewGuid.Length < 10) Then
                                MessageBox.Show(FormLocalizer.GetString("ErrGuidScript"))
                                Return
                            End If

                            ps.ScriptId = -1


                            Call ps.ModifyScriptGuid(sNewGuid)
                            ' The copy is always named "Copy of " plus the source name and is
                            ' never a system script.
                            ps.ScriptName = "Copy of " + ps.ScriptName
                            ps.IsSystemScript = False

                            Dim q As String = ps.BuildLtScriptsInsertStatement()

                            nNew = objDB.ExecuteSQLL(q)
                        Else
                            nNew = objDB.ExecuteSQLL("Insert into Scripts (FolderID,Name,Permission,EditPermission,Notes,ComputerScript,ExtraDataFields,Parameters,Globals,GUID ) (Select FolderID,CONVERT(CONCAT('Copy of ',Name) using latin1),Permission,EditPermission,Notes,ComputerScript,ExtraDataFields,Parameters,Globals,UUID() From Scripts Where ScriptID=" & Node.Tag.ToString & ");")
                            ' Steps are copied after the header because they need its new
                            ' ScriptID. The Sort and Continue values keep the original step order
                            ' and flow.
                            If nNew > 0 Then
                                objDB.Execute("Insert Into ScriptSteps (ScriptID,Action,FunctionID,Param1,Param2,Param3,PAram4,Param5,`Sort`,`Continue`,OSLimit) (Select " & nNew & ",Action,FunctionID,Param1,Param2,Param3,PAram4,Param5,`Sort`,`Continue`,OSLimit From ScriptSteps Where ScriptID=" & Node.Tag.ToString & ");")
                            End If
                        End If

                        ' The audit text names the source script, and the new ID is passed
                        ' separately.
                        If nNew > 0 Then g_Audit.AuditAction("Copy Script #" & Node.Tag.ToString, 64, nNew, objDB, "")
                        FullTreeRefresh()

                    Case "Ren"
                        TreeLabelEdit = True
                        Node.BeginEdit()
                    Case "Fin"
                        Dim sm As New frmSearchBox()
                        If sm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            ' The search text is wrapped in % for substring LIKE matches on folder
                            ' names and on script name and notes. For example, "disk" becomes
                            ' "%disk%". The ScriptID comparison uses the bare text.
                            OpenWindow_DataView(499, 0, 0, "Dataview Main", "(SF.Name like" & CheckString("%" & sm.txtSearch.Text & "%", " ", True) & " or ScriptFolders.Name like" & CheckString("%" & sm.txtSearch.Text & "%", " ", True) & " or lt_Scripts.ScriptName Like " & CheckString("%" & sm.txtSearch.Text & "%", " ", True) & " or lt_Scripts.ScriptNotes Like " & CheckString("%" & sm.txtSearch.Text & "%", " ", True) & " or lt_Scripts.ScriptID = " & CheckString(sm.txtSearch.Text, " ", True) & ")", False)
                        End If
                End Select
            ElseIf Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Scripts")) Then
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_ScriptsTab) Then Return
                Select Case mnuItem.Text.Substring(0, 3)
                    Case "Add"
                        ' A top-level script folder has ParentID 0.
                        Dim nNew As Integer = objDB.ExecuteSQLL("Insert Into ScriptFolders (ParentID,Name) values(0,'" & FormLocalizer.GetString("Global.NewFolder") & "');")
                        If nNew > 0 Then
                            Node.Expand()
                            Dim nodeNew As TreeNode = Node.Nodes.Add(FormLocalizer.GetString("Global.NewFolder"))
                            With nodeNew
                                .Tag = nNew
                                .ImageIndex = 95
                                .SelectedImageIndex = 95
                                .EnsureVisible()
                            End With
                            treeMain.SelectedNode = nodeNew
                            nodeNew.BeginEdit()
                        End If
                    Case "Fin"
                        Dim sm As New frmSearchBox()
                        If sm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                            OpenWindow_DataView(499, 0, 0, "Dataview Main", "(SF.Name like" & CheckString("%" & sm.txtSearch.Text & "%", " ", True) & " or ScriptFolders.Name like" & CheckString("%" & sm.txtSearch.Text & "%", " ", True) & " or lt_Scripts.ScriptName Like " & CheckString("%" & sm.txtSearch.Text & "%", " ", True) & " or lt_Scripts.ScriptNotes Like " & CheckString("%" & sm.txtSearch.Text & "%", " ", True) & " or lt_Scripts.ScriptID = " & CheckString(sm.txtSearch.Text, " ", True) & ")", False)
                        End If
                End Select
            ElseIf Node.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Operations", "Global.Links")) Then
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltAdmin_SettingsTab_LinksTab) Then Return
                If Node.ImageIndex = 2 Then
                    If ConfirmMessage(FormLocalizer.GetString("QuesDeleteLinkFolder"), "") = Windows.Forms.DialogResult.Yes Then
                        ' Image 2 marks a category node, so every link in that category is
                        ' deleted.
                        objDB.Execute("Delete From Links Where Category=" & CheckString(Node.Text, ";", True))
                        Node.Remove()
                    End If
                ElseIf Node.ImageIndex = 3 Then
                    If ConfirmMessage(FormLocalizer.GetString("QuesDeleteLink"), "") = Windows.Forms.DialogResult.Yes Then
                        ' A single link is deleted by Name, so every link row with that exact text
                        ' is removed.
                        objDB.Execute("Delete From Links Where Name=" & CheckString(Node.Text, ";", True))
                        Node.Remove()
                    End If
                End If
            ElseIf Node.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Operations", "Global.Dataviews")) Then
                ' Nodes with image 106 ignore all commands.
                If Node.ImageIndex = 106 Then Return
                Select Case mnuItem.Text.Substring(0, 3)
                    Case "Ren"
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltOperations_Dataviews_Rename) Then Return
                        TreeLabelEdit = True
                        Node.BeginEdit()
                    Case "Del"
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ltOperations_Dataviews_Delete) Then Return
                        ' Dataview IDs below 500 are refused here. The DELETE repeats the >499
                        ' condition in SQL.
                        If CInt(Node.Tag) < 500 Then
                            ExclamationMessage(FormLocalizer.GetString("InfoDeleteDataviews"), "")
                            Return
                        End If
                        objDB.Execute("Delete From Dataviews Where DataViewID>499 and DataViewID=" & CheckString(Node.Tag.ToString, ";", True))
                        Node.Remove()
                End Select

            End If

        Catch ex As Exception
            ' All exceptions from any branch end here and are logged, not rethrown.
            g_Logger.LogEventHandler("None", ex)
        End Try
    End Sub

#End Region

End Class
