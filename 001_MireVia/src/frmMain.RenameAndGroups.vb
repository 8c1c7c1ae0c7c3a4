' Handles renaming of items in the main tree and rebuilds the child nodes of a group node. A
' rename is allowed to start only while TreeLabelEdit is set. When it finishes, the typed label is
' checked and a branch is picked from the node's localized path prefix, image index and depth.
' That branch checks a permission, updates the matching table through objDB, and usually writes an
' audit entry and resets the node text. FillGroupNode clears a group's non-group children, then
' appends computers, network devices and contacts in that order. Both parts read the shared
' bShowIDs flag to decide whether " (id)" is added to node text.
Imports System.Text
Imports EvvaLinCommon
Imports EvvaLin.Interfaces.Localization
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Columns
Imports EvvaLin.Data
Imports MireVia.Localization
Imports SearchFolderTag = MireVia.modMainHelper.SearchFolderTag
Imports EvvaLin.Drawing.Icons
Imports EvvaLin.Extensions.DataReaderExtensions
Imports EvvaLin.Extensions
Imports EvvaLin.WPF.Implementations
Imports EvvaLinCommon.Shortcuts

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Tree Events"
    ''' <summary>
    ''' Renames are only allowed while TreeLabelEdit is set. The handled branches below clear it
    ''' again, so each rename has to set it anew.
    ''' </summary>
    Private Sub treeMain_BeforeLabelEdit(sender As Object, e As System.Windows.Forms.NodeLabelEditEventArgs) Handles treeMain.BeforeLabelEdit
        If (Not TreeLabelEdit) Then
            e.CancelEdit = True
        End If
    End Sub

    Private Sub treeMain_AfterLabelEdit(sender As Object, e As System.Windows.Forms.NodeLabelEditEventArgs) Handles treeMain.AfterLabelEdit
        Try
            ' Label is Nothing when the user cancels the edit. In that case nothing is written and
            ' TreeLabelEdit keeps its value.
            If (e.Label Is Nothing = False) Then
                'Check for backslashes
                If (e.Label.Contains("\")) Then
                    ' A backslash is refused because FullPath joins levels with "\", and the
                    ' branches below match on those path prefixes.
                    ExclamationMessage(FormLocalizer.GetString("InfoNoBacklashes"), "")
                    e.CancelEdit = True
                    Exit Sub
                End If
                If (e.Label = "") Then
                    ExclamationMessage(FormLocalizer.GetString("InfoItemsNonZeroName"), "")
                    e.CancelEdit = True
                    Exit Sub
                End If

                'Groups
                If (e.Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Groups") & "\") AndAlso (e.Node.ImageIndex = 37 Or
                                                                               e.Node.ImageIndex = 31 Or
                                                                               e.Node.ImageIndex = 30 Or
                                                                               e.Node.ImageIndex = 166 Or
                                                                               e.Node.ImageIndex = 167 Or
                                                                               e.Node.ImageIndex = 168) AndAlso (Not e.Node.Tag Is Nothing)) Then

                    ' Without CanManageGroups the edit is cancelled, so the node keeps its old
                    ' text and nothing is written.
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanManageGroups) Then
                        objDB.Execute("Update MasterGroups Set Name=" & CheckString(e.Label, " ", True) & " Where GroupID=" & e.Node.Tag.ToString)

                        ' Recomputes fullname for the renamed group and every group listed in its
                        ' Children column, since their full names include this name. CONCAT joins
                        ' Children and the group ID, and the outer commas are trimmed for
                        ' FIND_IN_SET. For example, Children "4,7," with group 3 gives "4,7,3".
                        objDB.Execute("Update mastergroups mg set mg.fullname=f_GroupFullName(mg.GroupID) Where FIND_IN_SET(mg.groupid,'" &
                                      objDB.GetValue("Select CONCAT(Children,Groupid) from MasterGroups Where GroupID=" & e.Node.Tag.ToString, "-9999").TrimStart(","c).TrimEnd(","c) & "');")

                        ' Keeps the in-memory group name cache, keyed by the integer Tag, in step
                        ' with the database.
                        objCache.Groups(CType(e.Node.Tag, Integer)) = e.Label

                        g_Audit.AuditAction("Renamed to " & e.Label, EvvaLinCommon.AuditManager.AuditType.Group, CInt(e.Node.Tag.ToString), objDB, "")

                        ' IIf returns Object, hence the ToString. With bShowIDs on, label
                        ' "Servers" and Tag 12, the node shows "Servers (12)".
                        e.Node.Text = e.Label & IIf(bShowIDs, " (" & e.Node.Tag.ToString & ")", "").ToString
                    Else
                        e.CancelEdit = True
                    End If
                    TreeLabelEdit = False
                    'Clients
                ElseIf (e.Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Clients") & "\") AndAlso NodeDepth(e.Node.FullPath) = 2) Then
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanManageClients) Then
                        objDB.Execute("Update Clients Set Name=" & CheckString(e.Label, " ", True) & " Where ClientID=" & e.Node.Tag.ToString)
                        g_Audit.AuditAction("Renamed to " & e.Label, EvvaLinCommon.AuditManager.AuditType.Client, CInt(e.Node.Tag.ToString), objDB, "")
                        e.Node.Text = e.Label & IIf(bShowIDs, " (" & e.Node.Tag.ToString & ")", "").ToString
                    Else
                        e.CancelEdit = True
                    End If
                    TreeLabelEdit = False
                    'Scripts root folder
                ElseIf (e.Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Scripts") & "\") AndAlso e.Node.ImageIndex = 95) Then
                    ' RenameScriptFolder reports success as a Boolean, and a False result cancels
                    ' the edit. Folder text gets no ID suffix.
                    e.CancelEdit = Not RenameScriptFolder(CInt(e.Node.Tag), e.Label)
                    If Not e.CancelEdit Then
                        e.Node.Text = e.Label
                    End If
                    TreeLabelEdit = False

                    'Search folder
                ElseIf (e.Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Searches") & "\") AndAlso e.Node.ImageIndex = 100) Then
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanManageSearches) Then
                        objDB.Execute("Update SearchFolders Set Name=" & CheckString(e.Label, " ", True) & " Where FolderID=" & e.Node.Tag.ToString)
                        e.Node.Text = e.Label & IIf(bShowIDs, " (" & e.Node.Tag.ToString & ")", "").ToString
                    Else
                        e.CancelEdit = True
                    End If
                    TreeLabelEdit = False
                    'Users folder
                ElseIf (e.Node.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Admin", "Global.Users")) AndAlso e.Node.ImageIndex = 93) Then
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanManageUsers) Then
                        objDB.Execute("Update UserFolders Set Name=" & CheckString(e.Label, " ", True) & " Where FolderID=" & e.Node.Tag.ToString)
                        e.Node.Text = e.Label & IIf(bShowIDs, " (" & e.Node.Tag.ToString & ")", "").ToString
                    Else
                        e.CancelEdit = True
                    End If
                    TreeLabelEdit = False
                    'Report Folders
                ElseIf (e.Node.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Admin", "Global.Reports")) AndAlso e.Node.ImageIndex = 97) Then
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanManageReports) Then
                        objDB.Execute("Update ReportFolders Set Name=" & CheckString(e.Label, " ", True) & " Where FolderID=" & e.Node.Tag.ToString)
                        e.Node.Text = e.Label 'No IDs
                    Else
                        e.CancelEdit = True
                    End If
                    TreeLabelEdit = False
                    'Tools And Tweaks
                ElseIf (e.Node.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Admin", "Global.ToolsAndTweaks")) AndAlso NodeDepth(e.Node.FullPath) = 3) Then
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanManageApplications) Then
                        objDB.Execute("Update AvailableApps Set Name=" & CheckString(e.Label, " ", True) & " Where AppID=" & e.Node.Tag.ToString)
                        g_Audit.AuditAction("Renamed to " & e.Label, EvvaLinCommon.AuditManager.AuditType.Application, CInt(e.Node.Tag.ToString), objDB, "")
                        e.Node.Text = e.Label 'No IDs
                    Else
                        e.CancelEdit = True
                    End If
                    TreeLabelEdit = False
                    'Custom Commands
                ElseIf (e.Node.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Admin", "Global.CustomCommands")) AndAlso NodeDepth(e.Node.FullPath) = 3) Then
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanManageCommands) Then
                        objDB.Execute("Update CustomCommands Set Name=" & CheckString(e.Label, " ", True) & " Where ID=" & e.Node.Tag.ToString)
                        g_Audit.AuditAction("Renamed to " & e.Label, EvvaLinCommon.AuditManager.AuditType.Application, CInt(e.Node.Tag.ToString), objDB, "")
                        e.Node.Text = e.Label 'No IDs
                    Else
                        e.CancelEdit = True
                    End If
                    TreeLabelEdit = False
                    'Templates
                ElseIf (e.Node.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Admin", "Global.Templates")) AndAlso NodeDepth(e.Node.FullPath) = 3) Then
                    ' Templates and Schedules are both gated by CanManageAgentEmailSettings rather
                    ' than by a permission of their own.
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanManageAgentEmailSettings) Then
                        objDB.Execute("Update Templates Set Name=" & CheckString(e.Label, " ", True) & " Where TemplateID=" & e.Node.Tag.ToString)
                        g_Audit.AuditAction("Renamed to " & e.Label, EvvaLinCommon.AuditManager.AuditType.EmailTemplates, CInt(e.Node.Tag.ToString), objDB, "")
                        e.Node.Text = e.Label
                    Else
                        e.CancelEdit = True
                    End If
                    TreeLabelEdit = False
                    'Schedule
                ElseIf (e.Node.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Admin", "Global.Schedules")) AndAlso NodeDepth(e.Node.FullPath) = 3) Then
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanManageAgentEmailSettings) Then
                        objDB.Execute("Update Schedules Set Name=" & CheckString(e.Label, " ", True) & " Where ScheduleID=" & e.Node.Tag.ToString)
                        g_Audit.AuditAction("Renamed to " & e.Label, EvvaLinCommon.AuditManager.AuditType.Schedules, CInt(e.Node.Tag.ToString), objDB, "")
                        e.Node.Text = e.Label
                    Else
                        e.CancelEdit = True
                    End If
                    TreeLabelEdit = False
                    'Scripts
                ElseIf (e.Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Scripts") & "\") AndAlso e.Node.ImageIndex = 63) Then
                    ' RenameScript's Boolean result works like RenameScriptFolder's. Unlike
                    ' folders, the script node text gets the ID suffix when bShowIDs is on.
                    e.CancelEdit = Not RenameScript(CInt(e.Node.Tag), e.Label)
                    If Not e.CancelEdit Then
                        e.Node.Text = e.Label & IIf(bShowIDs, " (" & e.Node.Tag.ToString & ")", "").ToString
                    End If
                    TreeLabelEdit = False
                    'Client / Contact Locations
                ElseIf (e.Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Clients") & "\") AndAlso NodeDepth(e.Node.FullPath) = 3 AndAlso e.Node.Text <> FormLocalizer.GetString("Global.Contacts")) Then
                    'check if location is a contact location or client location
                    If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.CanManageLocations, CInt(e.Node.Parent.Tag)) Then
                        objDB.Execute("Update Locations Set Name=" & CheckString(e.Label, " ", True) & " Where LocationID=" & e.Node.Tag.ToString)
                        g_Audit.AuditAction("Renamed to " & e.Label, EvvaLinCommon.AuditManager.AuditType.Location, CInt(e.Node.Tag.ToString), objDB, "")
                        e.Node.Text = e.Label & IIf(bShowIDs, " (" & e.Node.Tag.ToString & ")", "").ToString
                    Else
                        e.CancelEdit = True
                    End If
                    TreeLabelEdit = False

                Else
                    'Search items
                    If (e.Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Searches") & "\")) Then
                        Select Case e.Node.ImageIndex
                            Case 191, 192, 193
                                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanManageSearches) Then
                                    objDB.Execute("Update SensorChecks Set Name=" & CheckString(e.Label, " ", True) & " Where SensID=" & e.Node.Tag.ToString)
                                    g_Audit.AuditAction("Renamed to " & e.Label, EvvaLinCommon.AuditManager.AuditType.Sensor, CInt(e.Node.Tag.ToString), objDB, "")
                                    e.Node.Text = e.Label & IIf(bShowIDs, " (" & e.Node.Tag.ToString & ")", "").ToString
                                Else
                                    e.CancelEdit = True
                                End If
                                TreeLabelEdit = False
                                Exit Sub
                        End Select
                    End If

                    'Computer Monitors
                    If (e.Node.FullPath.StartsWith(FormLocalizer.GetString("Global.Clients") & "\") AndAlso NodeDepth(e.Node.FullPath) = 6 AndAlso e.Node.Parent.Text = FormLocalizer.GetString("Global.Monitors")) Then
                        If g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.CanManageMonitors, CInt(e.Node.Parent.Parent.Tag)) Then
                            objDB.Execute("Update Agents Set Name=" & CheckString(e.Label, " ", True) & " Where AgentID=" & e.Node.Tag.ToString)
                            g_Audit.AuditAction("Renamed to " & e.Label, EvvaLinCommon.AuditManager.AuditType.Monitor, CInt(e.Node.Tag.ToString), objDB, "")
                            e.Node.Text = e.Label & IIf(bShowIDs, " (" & e.Node.Tag.ToString & ")", "").ToString
                        Else
                            e.CancelEdit = True
                        End If
                        TreeLabelEdit = False
                        ' Dataviews
                    ElseIf (e.Node.FullPath.StartsWith(localizer.FormatLocalString("{0}\{1}", "Global.Operations", "Global.Dataviews")) AndAlso e.Node.ImageIndex <> 106) Then
                        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanManageDataviews) Then
                            ' Dataview IDs below 500 are refused with a message even when the user
                            ' holds CanManageDataviews. Only IDs of 500 and above are updated.
                            If CInt(e.Node.Tag) < 500 Then
                                ExclamationMessage(FormLocalizer.GetString("InfoCantRenameDataviews"), "")
                                e.CancelEdit = True
                            Else
                                objDB.Execute("Update Dataviews Set Name=" & CheckString(e.Label, " ", True) & " Where DataviewID=" & e.Node.Tag.ToString)
                                g_Audit.AuditAction("Renamed to " & e.Label, EvvaLinCommon.AuditManager.AuditType.Monitor, CInt(e.Node.Tag.ToString), objDB, "")
                                e.Node.Text = e.Label
                            End If
                        Else
                            e.CancelEdit = True
                        End If
                        TreeLabelEdit = False
                    Else
                        ' Any node not matched above refuses the rename. TreeLabelEdit is left as
                        ' it was on this path.
                        e.CancelEdit = True
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception is logged and the handler returns. CancelEdit and TreeLabelEdit keep
            ' whatever values they had reached.
            g_Logger.LogEventHandler("None", ex)
        End Try
    End Sub

#End Region 'Tree Events


    ''' <summary>
    ''' Rebuilds the children of a group node. Child group nodes are kept; everything else is
    ''' removed and reloaded from the database for groupid. The helpers append, so the final order
    ''' is kept groups, then computers, network devices and contacts.
    ''' </summary>
    Public Sub FillGroupNode(targetNode As TreeNode, groupid As Integer)
        ' The wait cursor is set on objFrmMain rather than on Me and is restored at the end.
        objFrmMain.Cursor = Cursors.WaitCursor
        ClearGroupChildNodes(targetNode)
        FillGroupNodeComputers(targetNode, groupid)
        FillGroupNodeNetDevices(targetNode, groupid)
        FillGroupNodeContacts(targetNode, groupid)

        ' TreeAutoExpand is read as a string with "False" as the default and converted with CBool,
        ' so the node expands only when that setting is true.
        If CBool(objConfig.Prop("TreeAutoExpand", "False")) Then
            targetNode.Expand()
        End If
        objFrmMain.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Removes every direct child except group nodes, identified by the same six image indexes the
    ''' rename handler uses for groups.
    ''' </summary>
    Private Sub ClearGroupChildNodes(targetNode As TreeNode)
        Try
            ' GetNodeCount(False) counts only direct children. Walking from the last index down
            ' means RemoveAt never shifts a child that has not yet been checked.
            For intIndex As Integer = targetNode.GetNodeCount(False) - 1 To 0 Step -1
                If targetNode.Nodes(intIndex).ImageIndex <> 37 AndAlso
                            targetNode.Nodes(intIndex).ImageIndex <> 31 AndAlso
                            targetNode.Nodes(intIndex).ImageIndex <> 30 AndAlso
                            targetNode.Nodes(intIndex).ImageIndex <> 166 AndAlso
                            targetNode.Nodes(intIndex).ImageIndex <> 167 AndAlso
                            targetNode.Nodes(intIndex).ImageIndex <> 168 Then
                    ' The empty Catch swallows any failure, which can leave the node partly
                    ' cleared before the fill methods run.
                    targetNode.Nodes.RemoveAt(intIndex)
                End If
            Next
        Catch
        End Try
    End Sub


    ''' <summary>
    ''' Loads the network devices linked to groupID through subgroupsnetworkdevices and appends one
    ''' node per device to targetNode. The WHERE on sgn.groupID keeps only devices that have a link
    ''' row, despite the LEFT JOIN.
    ''' </summary>
    Private Sub FillGroupNodeNetDevices(targetNode As TreeNode, groupID As Integer)
        Dim deviceID As Integer
        Dim nodeList As New ArrayList
        Dim nodeText As New StringBuilder
        Try
            ' IFNULL turns a missing internalFlags into 0, so the CInt below gets a number.
            Using dsNetDevice As DataSet = objDB.ExecuteDataTable("SELECT nd.deviceid, locations.clientid, nd.locationID, nd.deviceType, " &
                                                            "IFNULL(nd.internalFlags, 0) as `internalFlags`, nd.name" & vbCrLf &
                                                            "FROM networkDevices nd" & vbCrLf &
                                                            "LEFT JOIN locations ON locations.locationID = nd.locationID" & vbCrLf &
                                                            "LEFT JOIN subgroupsnetworkdevices sgn using (deviceid)" & vbCrLf &
                                                            "WHERE sgn.groupID=" & groupID)
                For Each drNetDevice As DataRow In dsNetDevice.Tables(0).Rows

                    ' Reset to -1 before each row, so the error log shows -1 if reading the ID
                    ' itself fails.
                    deviceID = -1

                    deviceID = CInt(drNetDevice.Item("deviceID"))

                    ' Setting Length to 0 empties the StringBuilder so it can be reused for each
                    ' row.
                    nodeText.Length = 0
                    ' Node text is client-location-name. A null clientID, or a name lookup that
                    ' falls back, gives "Not Selected". For example, client "North", location
                    ' "Main", device "Switch1" and ID 42 with bShowIDs on give "North-Main-Switch1
                    ' (42)".
                    nodeText.AppendFormat("{0}-{1}-{2}", If(IsDBNull(drNetDevice.Item("clientID")), "Not Selected", getClientName(CInt(drNetDevice.Item("clientID")), "Not Selected")), _
                                                         getLocationName(CInt(drNetDevice.Item("locationID")), "Not Selected"), _
                                                         drNetDevice.Item("name"))
                    If bShowIDs Then
                        nodeText.AppendFormat(" ({0})", deviceID)
                    End If
                    Dim ndNetDevice As New TreeNode(nodeText.ToString)
                    ndNetDevice.Tag = deviceID
                    ' The icon comes from the cache from device ID, type and flags. Copying it to
                    ' SelectedImageIndex keeps the icon unchanged when the node is selected.
                    ndNetDevice.ImageIndex = clsCache.GetIconBasedOnStatus(deviceID, CInt(drNetDevice.Item("deviceType")), CInt(drNetDevice.Item("internalFlags")), True)
                    ndNetDevice.SelectedImageIndex = ndNetDevice.ImageIndex
                    nodeList.Add(ndNetDevice)
                Next
            End Using

            ' Nodes are collected first and added with a single AddRange. An exception on any row
            ' skips the AddRange, so no device nodes are added at all. With no rows the array has
            ' length 0 and nothing is added.
            Dim retNodes(nodeList.Count - 1) As TreeNode
            nodeList.CopyTo(retNodes)
            targetNode.Nodes.AddRange(retNodes)
        Catch ex As Exception
            LogEvent(String.Format("TreeBuild: error adding net device id:{0}; {1}", deviceID, ex.Message))
        End Try
    End Sub

    ''' <summary>
    ''' Loads the contacts linked to groupID through subgroupscontacts and appends one node per
    ''' contact. It follows the same collect-then-AddRange pattern as FillGroupNodeNetDevices.
    ''' </summary>
    Private Sub FillGroupNodeContacts(targetNode As TreeNode, groupID As Integer)
        Dim contactID As Integer
        Dim nodeList As New ArrayList
        Dim nodeText As New StringBuilder
        Try
            ' IFNULL on each name part keeps CONCAT from returning NULL when one part is missing.
            ' A contact with only first name "Ann" gets the name "Ann " with a trailing space.
            Using dsContacts As DataSet = objDB.ExecuteDataTable("SELECT ContactID, LocationID, ClientID, CONCAT(IFNULL(c.Firstname, ''), ' ', IFNULL(c.Lastname,'')) as 'Name'" & vbCrLf &
                                                             "FROM contacts c" & vbCrLf &
                                                             "LEFT JOIN subgroupscontacts sgc using (contactid)" & vbCrLf &
                                                             "WHERE sgc.groupID=" & groupID)
                For Each drContact As DataRow In dsContacts.Tables(0).Rows
                    contactID = -1
                    contactID = CInt(drContact.Item("contactid"))

                    nodeText.Length = 0
                    nodeText.Append(drContact.Item("name"))
                    If bShowIDs Then
                        nodeText.AppendFormat(" ({0})", contactID)
                    End If
                    Dim ndContact As New TreeNode(nodeText.ToString)
                    ndContact.Tag = contactID
                    ' Every contact node uses the fixed image index 28 instead of a status-based
                    ' icon.
                    ndContact.ImageIndex = 28
                    ndContact.SelectedImageIndex = ndContact.ImageIndex
                    nodeList.Add(ndContact)
                Next
            End Using

            ' As with network devices, an exception on any contact row means none of the collected
            ' contact nodes are added.
            Dim retNodes(nodeList.Count - 1) As TreeNode
            nodeList.CopyTo(retNodes)
            targetNode.Nodes.AddRange(retNodes)
        Catch ex As Exception
            LogEvent(String.Format("TreeBuild: error adding net device id:{0}; {1}", contactID, ex.Message))
        End Try
    End Sub

End Class
