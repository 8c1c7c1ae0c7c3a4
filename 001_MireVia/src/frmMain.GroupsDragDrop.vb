' Handles a drop onto the groups tree of frmMain. It picks an action from the target node's image
' index and Tag, and from the dropped node's path, tree depth and image index. A group dropped on
' a group node is moved, which rewrites the comma-delimited Parents and Children ancestry lists,
' Depth, fullname and GroupType in MasterGroups. A client or location either links its computers
' to the target (Shift held) or is copied as a new child group. Monitors, scripts, schedules,
' templates, auto-join settings, network devices, contacts and computers are attached to the
' target group by inserts or updates. Each action checks g_Permissions first, and successful
' membership changes are mirrored as new child nodes in the tree.
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Text.RegularExpressions
Imports DevExpress.XtraCharts
Imports ZedGraph
Imports EvvaLinCommon
Imports EvvaLin.TextFile
Imports EvvaLin.Controls
Imports EvvaLin.ExportInventory
Imports EvvaLin.Library
Imports EvvaLin.Wmi
Imports IxbeDor
Imports DevExpress.XtraEditors
Imports EvvaLin
Imports EvvaLin.Constants
Imports EvvaLin.Classes.SCM


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Methods"

#Region "Drag-N-Drop"

#Region "Group"

    ''' <summary>
    ''' targetNode is the node dropped onto and dropNode the dragged node. nodeDepth is only read
    ''' when a client or location is copied, where the new group's Depth is nodeDepth - 1. When
    ''' neither outer branch matches, the drop does nothing.
    ''' </summary>
    Private Sub DragDrop_Groups(ByVal selectedTreeview As TreeView, ByVal targetNode As TreeNode, ByVal dropNode As TreeNode, ByVal nodeDepth As Integer)
        Dim children As String
        Dim child As String
        Dim parents As String
        Dim Parent As String
        Dim TargetDepth As Integer
        Dim TargetName As String
        Dim targetGroupId As Integer
        Dim newNode As TreeNode
        ' The target has one of the four listed images and no Tag, so it carries no GroupID. A
        ' group dropped here is detached from all its ancestors and becomes top-level.
        If ((targetNode.ImageIndex = 37) Or (targetNode.ImageIndex = 166) Or (targetNode.ImageIndex = 167) Or (targetNode.ImageIndex = 168)) And (targetNode.Tag Is Nothing) Then
            ' Only a node under the localized Groups root, with one of the six group images and a
            ' path other than the target's own, is accepted. Any other drop onto this target does
            ' nothing.
            If dropNode.FullPath.StartsWith(FormLocalizer.GetString("Global.Groups")) And (dropNode.FullPath <> targetNode.FullPath) And ((dropNode.ImageIndex = 30) Or (dropNode.ImageIndex = 31) Or (dropNode.ImageIndex = 37) Or
                    (dropNode.ImageIndex = 166) Or (dropNode.ImageIndex = 167) Or (dropNode.ImageIndex = 168)) Then
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateGroups) Then
                    MessageBox.Show("Group Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' The node is moved in the tree, not copied, so it keeps its Tag, which every
                ' statement below uses as its GroupID.
                dropNode.Parent.Nodes.Remove(dropNode)
                targetNode.Nodes.Add(dropNode)
                ' Children and Parents are comma-delimited lists with a comma at each end, e.g.
                ' ',8,9,'. These are the values from before the move, and they drive the cleanup
                ' below.
                children = objDB.GetValue("Select Children from MasterGroups Where GroupID=" & dropNode.Tag.ToString, "-9999")
                parents = objDB.GetValue("Select Parents from MasterGroups Where GroupID=" & dropNode.Tag.ToString, "-9999")
                ' Appending the dragged id gives the whole moved subtree: for group 7, ',8,9,'
                ' becomes ',8,9,7,'.
                children = children & dropNode.Tag.ToString & ","
                ' A top-level group is stored with Parents ',', Depth 0 and ParentID 0.
                objDB.Execute("Update MasterGroups Set parents=',',Depth=0,ParentID=0 Where GroupID=" & dropNode.Tag.ToString)
                ' Trimming ',1,3,' to '1,3' gives FIND_IN_SET a plain list. REPLACE then strips
                ' ',7,' from the Children of old ancestors 1 and 3, leaving a single comma in its
                ' place.
                objDB.Execute("Update MasterGroups Set Children=REPLACE(Children,'," & dropNode.Tag.ToString & ",',',') Where FIND_IN_SET(GroupID,'" & parents.TrimStart(",").TrimEnd(",") & "');")
                ' Removes each subtree member from the old ancestors' Children, so ',3,7,8,9,'
                ' ends as ',3,'. The empty entries produced by the leading and trailing commas are
                ' skipped.
                For Each child In children.Split(",")
                    If child <> "" Then
                        objDB.Execute("Update MasterGroups Set Children=REPLACE(Children,'," & child & ",',',') Where FIND_IN_SET(GroupID,'" & parents.TrimStart(",").TrimEnd(",") & "');")
                    End If
                Next
                ' Mirror step: each old ancestor id is removed from the Parents of every subtree
                ' member. Descendants therefore keep only the ancestors that lie inside the moved
                ' subtree.
                For Each Parent In parents.Split(",")
                    If Parent <> "" Then
                        objDB.Execute("Update MasterGroups Set Parents=REPLACE(Parents,'," & Parent & ",',',') Where FIND_IN_SET(GroupID,'" & children.TrimStart(",").TrimEnd(",") & "');")
                    End If
                Next
                ' Recomputes fullname for the dragged group and its descendants. CONCAT of
                ' Children ',8,9,' and GroupID 7 gives ',8,9,7', which is trimmed to '8,9,7'. The
                ' inner query runs after the updates above, so it reads the current Children.
                objDB.Execute("Update mastergroups mg set mg.fullname=f_GroupFullName(mg.GroupID) Where FIND_IN_SET(mg.groupid,'" & objDB.GetValue("Select CONCAT(Children,Groupid) from MasterGroups Where GroupID=" & dropNode.Tag.ToString, "-9999").TrimStart(",").TrimEnd(",") & "');")
                ' Descendants take the dragged group's GroupType, which this move leaves
                ' unchanged.
                objDB.Execute("UPDATE MasterGroups SET GroupType=(SELECT GroupType FROM MasterGroups WHERE GroupID=" & dropNode.Tag.ToString & ") WHERE " & _
                " FIND_IN_SET(GroupID,(SELECT Children FROM MasterGroups WHERE GroupID=" & dropNode.Tag.ToString & "));")

            End If
        ElseIf ((targetNode.ImageIndex = 31) Or (targetNode.ImageIndex = 30) Or (targetNode.ImageIndex = 37) Or (targetNode.ImageIndex = 166) Or (targetNode.ImageIndex = 167) Or (targetNode.ImageIndex = 168)) And (Not (targetNode.Tag Is Nothing)) Then
            ' Reached when the target has a Tag (its GroupID) and one of the six group images. A
            ' drop coming from the localized Clients root is split by the depth of the dropped
            ' node's path.
            If dropNode.FullPath.StartsWith(FormLocalizer.GetString("Global.Clients")) Then
                ' Depth is computed from the full path string. Depth 2 is handled as a client and
                ' depth 3 as a location; any other depth is dispatched on the image index.
                Select Case modMainHelper.NodeDepth(dropNode.FullPath)
                    Case 2 'Client
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateComputers) Then
                            MessageBox.Show("Computer Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                        ' GetAsyncKeyState returns a negative Short while Shift is held at the
                        ' moment of the drop. In that case the client's computers join the target
                        ' group directly, and no new group is created.
                        If LibWrap.GetAsyncKeyState(&H10) < 0 Then 'Shift
                            ' INSERT IGNORE skips computers already in the group, and only
                            ' computers listed in g_Permissions.ComputerList are added. Any result
                            ' above -1 counts as success.
                            If objDB.Execute("insert ignore into SubGroups (GroupID,ComputerID) (SELECT " & targetNode.Tag.ToString & ",Computers.ComputerID From Computers where ClientID=" & dropNode.Tag.ToString & " AND Computers.ComputerID IN (" & g_Permissions.ComputerList & "));") > -1 Then
                                selectedTreeview.SelectedNode = targetNode
                                ' Queues a request row in dbaseagentcontrol once the membership
                                ' insert has succeeded.
                                objDB.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (16, '');")
                                Exit Sub
                            End If
                        Else 'Copy
                            ' Copying creates a new group, so it needs UpdateGroups in addition to
                            ' the UpdateComputers check above.
                            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateGroups) Then
                                MessageBox.Show("Group Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Sub
                            End If
                            ' The group-drag tip is offered only when ShowTipToUser returns False
                            ' for the client tip.
                            If Not modTips.ShowTipToUser("ClientDraging", My.Resources.tipClientDrag) Then modTips.ShowTipToUser("GroupDraging", My.Resources.tipGroupDrag)

                            TargetDepth = nodeDepth
                            TargetName = dropNode.Text
                            ' A trailing suffix in parentheses is removed, which assumes a space
                            ' just before '('. For 'Sales (12)', LastIndexOf gives 6, and
                            ' Substring(0, 5) yields 'Sales'.
                            If TargetName.EndsWith(")") Then
                                TargetName = TargetName.Substring(0, TargetName.LastIndexOf("(") - 1)
                            End If
                            ' Inserts the copy as a child of the target by selecting from the
                            ' target's own row. ParentID is the target id, and Parents is the
                            ' target's list plus its id (',1,' under target 4 gives ',1,4,').
                            ' GroupType is inherited, Depth is nodeDepth - 1, and fullname appends
                            ' '.' plus the unstripped node text to the target's fullname. The
                            ' result of ExecuteSQLL is used as the new GroupID.
                            targetGroupId = objDB.ExecuteSQLL("Insert into MasterGroups (ParentID,Parents,Name,Depth,fullname,GroupType,Master,`GUID`) " & _
                                                 "(select GroupID,CONVERT(CONCAT(Parents,GroupID,',') using latin1),'" & modDBaseHelper.CheckString(TargetName, "", True) & "'," & _
                                                 TargetDepth - 1 & ",CONVERT(CONCAT(Fullname,'." & modDBaseHelper.CheckString(dropNode.Text, "", True) & "') using latin1),GroupType,2,uuid() from MasterGroups where GroupID=" & targetNode.Tag.ToString & ");")
                            ' A result of 0 or less leaves the tree, the cache and the remaining
                            ' tables untouched.
                            If targetGroupId > 0 Then
                                newNode = targetNode.Nodes.Add(TargetName)
                                With newNode
                                    .Tag = targetGroupId
                                    .SelectedImageIndex = dropNode.SelectedImageIndex
                                    .ImageIndex = dropNode.ImageIndex : .EnsureVisible()
                                End With
                                ' Registers the new node and its name in objCache under the new
                                ' GroupID.
                                objCache.AddNode(targetGroupId, clsCache.NodeType.Groups, newNode)
                                objCache.Groups.Add(targetGroupId, TargetName)
                                ' Records the source client id in ControlID with Control=1; the
                                ' location copy uses Control=2 with a location id.
                                objDB.Execute("Update MasterGroups Set Control=1,ControlID=" & dropNode.Tag.ToString & " Where GroupID=" & targetGroupId & ";")
                                ' Reads the new row's Parents back and appends the new id to the
                                ' Children of each listed ancestor. This keeps the two ancestry
                                ' lists consistent.
                                objDB.Execute("Update MasterGroups Set Children=CONCAT(Children,'" & targetGroupId & ",')  Where FIND_IN_SET(GroupID,'" & objDB.GetValue("Select Parents from MasterGroups where groupID=" & targetGroupId & ";", "-9999").TrimStart(",").TrimEnd(",") & "');")
                                ' Fills the new group with every computer whose ClientID matches
                                ' the client. Unlike the Shift path, this insert has no
                                ' g_Permissions.ComputerList filter.
                                If (objDB.Execute("insert ignore into SubGroups (GroupID,ComputerID) (SELECT " & targetGroupId & ",Computers.ComputerID From Computers where ClientID=" & dropNode.Tag.ToString & ");")) > -1 Then
                                    selectedTreeview.SelectedNode = newNode
                                    objDB.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (16, '');")
                                End If
                            End If
                        End If
                    ' The location case offers the same two modes as the client case, but matches
                    ' computers on LocationID instead of ClientID.
                    Case 3 'Location
                        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateComputers) Then
                            MessageBox.Show("Computers Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Exit Sub
                        End If
                        ' Shift links the location's permitted computers to the target group. This
                        ' branch has no Exit Sub, but nothing else runs after it.
                        If LibWrap.GetAsyncKeyState(&H10) < 0 Then 'Shift
                            If objDB.Execute("insert ignore into SubGroups (GroupID,ComputerID) (SELECT " & targetNode.Tag.ToString & ",Computers.ComputerID From Computers where LocationID =" & dropNode.Tag.ToString & " AND Computers.ComputerID IN (" & g_Permissions.ComputerList & "));") > -1 Then
                                selectedTreeview.SelectedNode = targetNode
                                objDB.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (16, '');")
                            End If
                        Else 'Copy
                            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateGroups) Then
                                MessageBox.Show("Group Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Sub
                            End If
                            If Not modTips.ShowTipToUser("ClientDraging", My.Resources.tipClientDrag) Then modTips.ShowTipToUser("GroupDraging", My.Resources.tipGroupDrag)
                            Dim newGroupId As Integer
                            Dim nuNode As TreeNode
                            TargetDepth = nodeDepth
                            TargetName = dropNode.Text
                            If TargetName.EndsWith(")") Then
                                TargetName = TargetName.Substring(0, TargetName.LastIndexOf("(") - 1)
                            End If
                            ' Same INSERT ... SELECT as the client copy, with Depth again taken
                            ' from nodeDepth - 1 and the result used as the new GroupID.
                            newGroupId = objDB.ExecuteSQLL("Insert into MasterGroups (ParentID,Parents,Name,Depth,fullname,GroupType,Master,`GUID`) " & _
                                                 "(select GroupID,CONVERT(CONCAT(Parents,GroupID,',') using latin1),'" & modDBaseHelper.CheckString(TargetName, "", True) & "'," & _
                                                 TargetDepth - 1 & ",CONVERT(CONCAT(Fullname,'." & modDBaseHelper.CheckString(dropNode.Text, "", True) & "') using latin1),GroupType,2,uuid() from MasterGroups where GroupID=" & targetNode.Tag.ToString & ");")
                            If newGroupId > 0 Then
                                nuNode = targetNode.Nodes.Add(TargetName)
                                With nuNode
                                    .Tag = newGroupId
                                    .SelectedImageIndex = dropNode.SelectedImageIndex
                                    .ImageIndex = dropNode.ImageIndex : .EnsureVisible()
                                End With
                                objCache.AddNode(newGroupId, clsCache.NodeType.Groups, nuNode)
                                objCache.Groups.Add(newGroupId, TargetName)
                                ' Control=2 here, with the location id stored as ControlID.
                                objDB.Execute("Update MasterGroups Set Control=2,ControlID=" & dropNode.Tag.ToString & " Where GroupID=" & newGroupId & ";")
                                objDB.Execute("Update MasterGroups Set Children=CONCAT(Children,'" & newGroupId & ",')  Where FIND_IN_SET(GroupID,'" & objDB.GetValue("Select Parents from MasterGroups where groupID=" & newGroupId & ";", "-9999").TrimStart(",").TrimEnd(",") & "');")

                                If (objDB.Execute("insert ignore into SubGroups (GroupID,ComputerID) (SELECT " & newGroupId & ",Computers.ComputerID From Computers where LocationID =" & dropNode.Tag.ToString & ");")) > -1 Then
                                    selectedTreeview.SelectedNode = nuNode

                                    objDB.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (16, '');")
                                End If
                            End If
                        End If
                    Case Else
                        ' Any other depth under Clients is dispatched on the dropped node's image:
                        ' a monitor, then a network device, then a contact, and otherwise a
                        ' computer.
                        If dropNode.ImageIndex = 36 Then 'Monitor
                            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateGroups) Then
                                MessageBox.Show("Group Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Exit Sub
                            End If
                            modTips.ShowTipToUser("MonitorDragGroup", My.Resources.tipMonitorDrag)
                            Dim InsStr As String
                            ' Copies the monitor's Agents row into GroupAgents for the target
                            ' group with SearchID 0. The dropped node's Tag is the AgentID.
                            InsStr = "Insert Into GroupAgents (GroupID,SearchID,Name,CheckAction,AlertAction,AlertMessage,ContactID,`interval`,`Where`,`What`,DataOut,Comparor,DataIn,IDField,AlertStyle,DataCollector,Category)"
                            ' DataCollector is built from the LEFT JOINed Datacollectors row as
                            ' 'VALUENAME,Unitname,Maxvalue'. CONCAT yields NULL when there is no
                            ' joined row or any part is NULL, and IFNULL turns that into ''.
                            ' Several joined rows insert one GroupAgents row each.
                            InsStr = InsStr & " (Select " & targetNode.Tag.ToString & ",0,NAME,CheckAction,AlertAction,AlertMessage,ContactID,`interval`,`Where`,`What`,DataOut,Comparor,DataIn,IDField,AlertStyle,IFNULL(CONCAT(VALUENAME,',',Unitname,',',`Maxvalue`),''),ReportCategory " & "FROM Agents LEFT JOIN Datacollectors USING(agentId) WHERE AgentID=" & dropNode.Tag.ToString & ");"
                            ' The result is not checked, and the tree is left as it is.
                            objDB.Execute(InsStr)
                        Else
                            If modEnums.ImageIsNetworkDevice(dropNode.ImageIndex) Then 'Netdevice
                                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateNetworkDevices) Then
                                    MessageBox.Show("Network Device Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit Sub
                                End If
                                ' Both Tags pass through CInt, so a non-numeric Tag throws here
                                ' before any SQL runs. INSERT IGNORE keeps a repeated drop from
                                ' adding a second row.
                                Dim strSQL As String = String.Format("INSERT IGNORE INTO subGroupsNetworkDevices (groupID, deviceID) VALUES ({0},{1})", CInt(targetNode.Tag), CInt(dropNode.Tag))
                                If objDB.Execute(strSQL) > -1 Then
                                    ' The RebuildSubgroups request and the sp_FixMasterGroups call
                                    ' run only after a successful insert.
                                    modMainHelper.SendDBAgentCommand(DBAgentCommands.RebuildSubgroups)

                                    ' sp_FixMasterGroups takes the group id and then three member
                                    ' ids. Computers go in the second slot, network devices in the
                                    ' third and contacts in the fourth, with 0 in the unused
                                    ' slots.
                                    objDB.Execute(String.Format("call sp_FixMasterGroups({0}, 0, {1}, 0);", CInt(targetNode.Tag), CInt(dropNode.Tag)))
                                    ' The tree gets a new node with the dropped node's text, Tag
                                    ' and images; the dropped node itself stays where it was.
                                    With targetNode.Nodes.Add(dropNode.Text)
                                        .Tag = dropNode.Tag
                                        .SelectedImageIndex = dropNode.SelectedImageIndex
                                        .ImageIndex = dropNode.ImageIndex
                                    End With
                                End If
                            ElseIf modEnums.ImageIsContact(dropNode.ImageIndex) Then
                                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateContacts) Then
                                    MessageBox.Show("Contacts Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    Exit Sub
                                End If

                                ' Contacts follow the network device path, using subGroupsContacts
                                ' and passing the contact id in the last sp_FixMasterGroups slot.
                                Dim strSQL As String = String.Format("INSERT IGNORE INTO subGroupsContacts (groupID, contactID) VALUES ({0},{1})", CInt(targetNode.Tag), CInt(dropNode.Tag))
                                If objDB.Execute(strSQL) > -1 Then
                                    modMainHelper.SendDBAgentCommand(DBAgentCommands.RebuildSubgroups)

                                    objDB.Execute(String.Format("call sp_FixMasterGroups({0}, 0, 0, {1});", CInt(targetNode.Tag), CInt(dropNode.Tag)))

                                    With targetNode.Nodes.Add(dropNode.Text)
                                        .Tag = dropNode.Tag
                                        .SelectedImageIndex = dropNode.SelectedImageIndex
                                        .ImageIndex = dropNode.ImageIndex
                                    End With
                                End If
                            Else 'Computers
                                ' When UpdateComputers is missing, this branch exits without
                                ' showing any message.
                                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateComputers) Then
                                    Exit Sub
                                End If
                                ' Nothing is written when GroupNodeContainsComputerNode returns
                                ' True for this target and computer.
                                If Not GroupNodeContainsComputerNode(targetNode, dropNode) Then

                                    Dim strSQL As String = String.Format("INSERT IGNORE INTO subGroups (groupID, computerID) VALUES ({0},{1})", CInt(targetNode.Tag), CInt(dropNode.Tag))
                                    If objDB.Execute(strSQL) > -1 Then
                                        modMainHelper.SendDBAgentCommand(DBAgentCommands.RebuildSubgroups)

                                        objDB.Execute(String.Format("call sp_FixMasterGroups({0}, {1}, 0, 0);", CInt(targetNode.Tag), CInt(dropNode.Tag)))

                                        With targetNode.Nodes.Add(dropNode.Text)
                                            .Tag = dropNode.Tag
                                            .SelectedImageIndex = dropNode.SelectedImageIndex
                                            .ImageIndex = dropNode.ImageIndex
                                        End With
                                    End If
                                End If
                            End If
                        End If
                End Select
            ElseIf dropNode.FullPath.StartsWith(FormLocalizer.GetString("Global.Groups")) And (dropNode.FullPath <> targetNode.FullPath) And ((dropNode.ImageIndex = 30) Or (dropNode.ImageIndex = 31) Or (dropNode.ImageIndex = 37) Or
                    (dropNode.ImageIndex = 166) Or (dropNode.ImageIndex = 167) Or (dropNode.ImageIndex = 168)) Then
                ' Moves a group under another group. It is only checked when the drop did not come
                ' from Clients, and it uses the same source conditions as the top-level move.
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateGroups) Then
                    MessageBox.Show("Group Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                dropNode.Parent.Nodes.Remove(dropNode)
                targetNode.Nodes.Add(dropNode)
                ' parents starts as the target's Parents list. Once the target id is appended, it
                ' becomes the dragged group's new ancestor list, e.g. ',1,' under target 4 gives
                ' ',1,4,'.
                parents = objDB.GetValue("Select Parents from MasterGroups Where GroupID=" & targetNode.Tag.ToString, "-9999")
                Dim DrgChildren As String = objDB.GetValue("Select Children from MasterGroups Where GroupID=" & dropNode.Tag.ToString, "-9999")
                Dim DrgParents As String = objDB.GetValue("Select Parents from MasterGroups Where GroupID=" & dropNode.Tag.ToString, "-9999")
                If Not (targetNode.Tag Is Nothing) Then
                    ' A Tag of '0' is never added as an ancestor.
                    If targetNode.Tag.ToString <> "0" Then
                        parents = parents & targetNode.Tag.ToString & ","
                    End If

                End If
                ' depthchange is the old depth minus the new one. A group at depth 3 moved under a
                ' depth-0 target gives 3 - 1 = 2, and Depth - 2 puts it at depth 1.
                Dim depthchange As Integer = CInt(objDB.GetValue("Select Depth From MasterGroups Where GroupID=" & dropNode.Tag.ToString, "-9999")) _
                 - CInt(objDB.GetValue("Select Depth+1 From MasterGroups Where GroupID=" & targetNode.Tag.ToString, "-9999"))
                ' Detaches the subtree from its old ancestors as in the top-level move.
                ' DrgChildren does not include the dragged id here, so that id is removed by this
                ' separate statement.
                objDB.Execute("Update MasterGroups Set Children=REPLACE(Children,'," & dropNode.Tag.ToString & ",',',') Where FIND_IN_SET(GroupID,'" & DrgParents.TrimStart(",").TrimEnd(",") & "');")
                For Each drgChild In DrgChildren.Split(",")
                    If drgChild <> "" Then
                        objDB.Execute("Update MasterGroups Set Children=REPLACE(Children,'," & drgChild & ",',',') Where FIND_IN_SET(GroupID,'" & DrgParents.TrimStart(",").TrimEnd(",") & "');")
                    End If
                Next
                ' Old ancestors are stripped from the descendants' Parents; the dragged group's
                ' own Parents is replaced outright further down.
                For Each drgParent In DrgParents.Split(",")
                    If drgParent <> "" Then
                        objDB.Execute("Update MasterGroups Set Parents=REPLACE(Parents,'," & drgParent & ",',',') Where FIND_IN_SET(GroupID,'" & DrgChildren.TrimStart(",").TrimEnd(",") & "');")
                    End If
                Next
                ' Each new ancestor gets the dragged id and its descendants appended. For ',1,4,'
                ' with group 7 and children ',8,9,', the string '7,8,9,' is added to the Children
                ' of 1 and 4. TrimStart keeps the result closed by a single trailing comma.
                objDB.Execute("Update MasterGroups Set Children=CONCAT(Children,'" & dropNode.Tag.ToString & "," & DrgChildren.TrimStart(",") & "')  Where FIND_IN_SET(GroupID,'" & parents.TrimStart(",").TrimEnd(",") & "');")
                ' parents stays ',' only when the target has no ancestors and a Tag of '0'. The
                ' descendant update, including its Depth shift, is then skipped.
                If parents <> "," Then
                    ' Descendants get the new ancestors appended after their remaining in-subtree
                    ' ancestors, plus the same depth shift. Any ',7,' entry is removed from the
                    ' list first, so the dragged group is excluded from this update.
                    objDB.Execute("Update MasterGroups Set Depth=Depth-" & depthchange & ",Parents=CONCAT(Parents,'" & parents.TrimStart(",") & "')  Where " _
                                  & "FIND_IN_SET(GroupID,'" & DrgChildren.Replace("," & dropNode.Tag.ToString & ",", ",").TrimStart(",").TrimEnd(",") & "');")
                End If
                ' The dragged group itself takes the new ancestor list, the depth shift and the
                ' target's Tag as its ParentID.
                objDB.Execute("Update MasterGroups Set parents=" & modDBaseHelper.CheckString(parents, ",", True) & "Depth=Depth-" & depthchange & ",ParentID=" & targetNode.Tag.ToString & " Where GroupID=" & dropNode.Tag.ToString)
                ' Runs the same fullname refresh as the top-level move, placed after the ancestry
                ' updates so it reads the new rows.
                objDB.Execute("Update mastergroups mg set mg.fullname=f_GroupFullName(mg.GroupID) Where FIND_IN_SET(mg.groupid,'" & objDB.GetValue("Select CONCAT(Children,Groupid) from MasterGroups Where GroupID=" & dropNode.Tag.ToString, "-9999").TrimStart(",").TrimEnd(",") & "');")
                ' Here GroupType flows from the target to all of its descendants, which now
                ' include the moved subtree.
                objDB.Execute("UPDATE MasterGroups SET GroupType=(SELECT GroupType FROM MasterGroups WHERE GroupID=" & targetNode.Tag.ToString & ") WHERE " & _
                 " FIND_IN_SET(GroupID,(SELECT Children FROM MasterGroups WHERE GroupID=" & targetNode.Tag.ToString & "));")
            ElseIf dropNode.ImageIndex = 63 Then 'Script
                ' Scripts need both UpdateGroups and GroupScheduleScripts. The tip is shown
                ' between the two checks, so a user who lacks only the second still sees it.
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateGroups) Then
                    MessageBox.Show("Group Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                modTips.ShowTipToUser("ScriptDragGroup", My.Resources.tipScriptDrag)
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.GroupScheduleScripts) Then
                    MessageBox.Show("Access is denied, the Groups Schedule Scripts permission is required.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                If (ConfirmMessage(FormLocalizer.GetString("QuesRunScriptEveryday"), "") = DialogResult.Yes) Then
                    Dim InsStr As String
                    InsStr = "Insert Into GroupScripts (GroupID,SearchID,ScriptType,RunTime,`Repeat`,ScriptID,GroupScriptGuid) "
                    ' Schedules the script on the target group with SearchID 0, ScriptType 1,
                    ' Repeat 0, a fixed RunTime and a new hyphenated 'D'-format GUID. Nothing is
                    ' written unless the user answers Yes.
                    InsStr = InsStr & " Values(" & targetNode.Tag.ToString & ",0,1,'2007-01-01 20:30:00',0," & dropNode.Tag.ToString & ",'" & Guid.NewGuid().ToString("D") & "');"
                    objDB.Execute(InsStr)
                End If
            ElseIf dropNode.ImageIndex = 19 Then 'Schedule
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateGroups) Then
                    MessageBox.Show("Group Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                modTips.ShowTipToUser("ScheduleDragGroup", My.Resources.tipScheduleDrag)

                If ConfirmMessage(FormLocalizer.GetString("QuesChangeGroupTemplate"), "") = DialogResult.Yes Then
                    Dim targetParents As String
                    Dim targetTemplateID As String
                    Dim updateSql As String
                    ' targetParents is read with GetSQL, and the returned text is spliced directly
                    ' into the FIND_IN_SET list below.
                    targetParents = objDB.GetSQL("Select Parents from MasterGroups Where groupID=" & targetNode.Tag.ToString, "-9999")
                    ' targetParents ends with a comma, so appending the target id gives a full list.
                    ' The deepest group in it with a Template above 0 wins. If none is found the
                    ' result is "0".
                    targetTemplateID = objDB.GetSQL("Select Template From  MasterGroups  where mastergroups.template>0 and FIND_IN_SET(MasterGroups.GroupID,'" & targetParents & targetNode.Tag.ToString & "') order by depth desc limit 1", "0")
                    ' The dropped node's Tag becomes the ScheduleID of the template found above.
                    ' When that lookup yields '0', the update targets TemplateID 0.
                    updateSql = "Update Templates Set ScheduleID=" & dropNode.Tag.ToString & " Where TemplateID=" & targetTemplateID & ";"
                    objDB.Execute(updateSql)
                End If
            ElseIf dropNode.ImageIndex = 191 Then 'Computers
                ' Drops with images 191, 192 and 193 each store the dropped Tag in one column of
                ' the target group after confirmation, replacing any value already there. The
                ' columns are AutoJoinScript, NetworkJoin and ContactJoin respectively.
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateGroups) Then
                    MessageBox.Show("Group Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                If ConfirmMessage(FormLocalizer.GetString("QuesSetCompAutojoin"), "") = DialogResult.Yes Then
                    Dim strSQL As String = "Update MasterGroups Set AutoJoinScript=" & dropNode.Tag.ToString & " Where GroupID=" & targetNode.Tag.ToString & ";"
                    objDB.Execute(strSQL)
                End If
            ElseIf dropNode.ImageIndex = 192 Then 'Network Devices
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateGroups) Then
                    MessageBox.Show("Group Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                If ConfirmMessage(FormLocalizer.GetString("QuesSetNetDevsAutojoin"), "") = DialogResult.Yes Then
                    Dim strSQL As String = "Update MasterGroups Set NetworkJoin=" & dropNode.Tag.ToString & " Where GroupID=" & targetNode.Tag.ToString & ";"
                    objDB.Execute(strSQL)
                End If
            ElseIf dropNode.ImageIndex = 193 Then 'Contacts
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateGroups) Then
                    MessageBox.Show("Group Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                If ConfirmMessage(FormLocalizer.GetString("QuesSetContactsAutojoin"), "") = DialogResult.Yes Then
                    Dim strSQL As String = "Update MasterGroups Set ContactJoin=" & dropNode.Tag.ToString & " Where GroupID=" & targetNode.Tag.ToString & ";"
                    objDB.Execute(strSQL)
                End If
            ElseIf dropNode.ImageIndex = 25 Then 'Template
                ' Sets the target group's own Template. The schedule drop above instead edits the
                ' template found by walking up the target's ancestors.
                If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateGroups) Then
                    MessageBox.Show("Group Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                modTips.ShowTipToUser("TemplateDragGroup", My.Resources.tipTemplateDrag)
                If ConfirmMessage(FormLocalizer.GetString("QuesSetGroupTemplate"), "") = DialogResult.Yes Then
                    Dim strSQL As String = "Update MasterGroups Set Template=" & dropNode.Tag.ToString & " Where GroupID=" & targetNode.Tag.ToString & ";"
                    objDB.Execute(strSQL)
                End If
            Else
                ' The same attach paths as under Clients, used here for network device, contact
                ' and computer nodes dropped from outside Clients.
                If modEnums.ImageIsNetworkDevice(dropNode.ImageIndex) Then 'Netdevice
                    If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateNetworkDevices) Then
                        MessageBox.Show("Network Device Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    Dim strSQL As String = String.Format("INSERT IGNORE INTO subGroupsNetworkDevices (groupID, deviceID) VALUES ({0},{1})", CInt(targetNode.Tag), CInt(dropNode.Tag))
                    If objDB.Execute(strSQL) > -1 Then
                        modMainHelper.SendDBAgentCommand(DBAgentCommands.RebuildSubgroups)

                        objDB.Execute(String.Format("call sp_FixMasterGroups({0}, 0, {1}, 0);", CInt(targetNode.Tag), CInt(dropNode.Tag)))
                        With targetNode.Nodes.Add(dropNode.Text)
                            .Tag = dropNode.Tag
                            .SelectedImageIndex = dropNode.SelectedImageIndex
                            .ImageIndex = dropNode.ImageIndex
                        End With
                    End If
                ElseIf modEnums.ImageIsContact(dropNode.ImageIndex) Then
                    If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateContacts) Then
                        MessageBox.Show("Contacts Update Permission Denied.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If

                    Dim strSQL As String = String.Format("INSERT IGNORE INTO subGroupsContacts (groupID, contactID) VALUES ({0},{1});", CInt(targetNode.Tag), CInt(dropNode.Tag))
                    If objDB.Execute(strSQL) > -1 Then
                        modMainHelper.SendDBAgentCommand(DBAgentCommands.RebuildSubgroups)

                        objDB.Execute(String.Format("call sp_FixMasterGroups({0}, 0, 0, {1});", CInt(targetNode.Tag), CInt(dropNode.Tag)))

                        With targetNode.Nodes.Add(dropNode.Text)
                            .Tag = dropNode.Tag
                            .SelectedImageIndex = dropNode.SelectedImageIndex
                            .ImageIndex = dropNode.ImageIndex
                        End With
                    End If
                Else 'Computers
                    If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.UpdateComputers) Then
                        ' Here a missing UpdateComputers permission is reported to the user before
                        ' exiting.
                        MessageBox.Show("Permissions Denied. No Computer Update Permission Set.", "Permission Denied", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    End If
                    If Not GroupNodeContainsComputerNode(targetNode, dropNode) Then

                        Dim strSQL As String = String.Format("INSERT IGNORE INTO subGroups (groupID, computerID) VALUES ({0},{1});", CInt(targetNode.Tag), CInt(dropNode.Tag))
                        If objDB.Execute(strSQL) > -1 Then
                            modMainHelper.SendDBAgentCommand(DBAgentCommands.RebuildSubgroups)

                            objDB.Execute(String.Format("call sp_FixMasterGroups({0}, {1}, 0, 0);", CInt(targetNode.Tag), CInt(dropNode.Tag)))

                            With targetNode.Nodes.Add(dropNode.Text)
                                .Tag = dropNode.Tag
                                .SelectedImageIndex = dropNode.SelectedImageIndex
                                .ImageIndex = dropNode.ImageIndex
                            End With
                        End If
                    End If
                End If
            End If
        End If
    End Sub

#End Region

#End Region

#End Region


End Class
