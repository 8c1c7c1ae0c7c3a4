' Lets a user add client groups, with optional location and search subgroups, beneath an existing
' group. Execute resolves the target group id from an Integer or a group TargetedObject and calls
' AddClientToGroup. AddClientToGroup shows a selection dialog and, when asked, a search dialog,
' then writes the group tree through the injected IDb. Each new group row comes from
' CreateNewMasterGroup and is then added to the Children list of each of its ancestors. Once every
' selection is processed, the tree is refreshed and a ModifyGroupEventMessage is published for the
' target group.
Imports System.Collections.Generic
Imports EvvaLin.DataCore.DataProvider
Imports EvvaLin.Interfaces
Imports Automate.Commands.Framework
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces
Imports IxbeDor.Classes
Imports EvvaLin.DataCore.DataProviderCommands

Namespace Commands.Groups
Public Class AddClientToGroupCommand
    Inherits CommandBase

    Public Sub New(db As IDb)
        _db = db
    End Sub

    Private ReadOnly _db As IDb

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Add Client to Group"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return Constants.AddClientToGroupCommandGuid
        End Get
    End Property

    ''' <summary>
    ''' Shared messaging instance, used once per run to announce that the target group's children
    ''' changed.
    ''' </summary>
    Private ReadOnly _messagingService As IMessagingService = MessagingService.MessagingService.Instance

    Private ReadOnly Property MessageService As IMessagingService
        Get
            Return Me._messagingService
        End Get
    End Property

    Public Overrides Function MayExecute(parameter As Object) As Boolean
        ' Both permissions are required; a user with only one cannot run the command.
        Return (modMain.g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Client_Agent_Settings) AndAlso modMain.g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Groups))
    End Function

    Public Overrides Function CanExecute(parameter As Object) As Boolean
        If (parameter Is Nothing) Then
            Return False
        ElseIf (TypeOf parameter Is Integer) Then
            Return CType(parameter, Integer) > 0
        ElseIf (TypeOf parameter Is TargetedObject) Then
            Dim t As TargetedObject = CType(parameter, TargetedObject)

            If (t.TargetType = EvvaLin.Interfaces.ManagedType.Group) Then
                ' DirectCast needs TargetId to hold a boxed Integer; any other type throws instead
                ' of returning False.
                Return DirectCast(t.TargetId, Integer) > 0
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    Public Overrides Sub Execute(parameter As Object)
        ' A TargetedObject of another type leaves groupId at 0, which the check below logs before
        ' returning.
        Dim groupId As Integer = 0

        If (TypeOf parameter Is Integer) Then
            groupId = CType(parameter, Integer)
        ElseIf (TypeOf parameter Is TargetedObject) Then
            Dim t As TargetedObject = CType(parameter, TargetedObject)

            If (t.TargetType = EvvaLin.Interfaces.ManagedType.Group) Then
                groupId = DirectCast(t.TargetId, Integer)
            End If
        End If

        If (groupId < 1) Then
            g_Logger.LogEvent("Unable to perform Add Client to Group command. Invalid group Id given.", EventLogEntryType.Error, 1, False) ' Shouldn't be able to get in here in the first place, but just to be sure
            Return
        End If

        AddClientToGroup(groupId)
    End Sub

    Private Sub AddClientToGroup(groupId As Int32)
        ' Both forms are declared outside the Try so the Finally block can dispose whichever were
        ' created, whether the run ends by Cancel, by completion or by an exception.
        Dim frm As frmNewGroups = Nothing
        Dim frmSearch As frmNewGroups = Nothing
        Try
            If (groupId < 1) Then Return
            frm = New frmNewGroups(groupId, 1)
            ' Canceling the first dialog ends the command before anything is written.
            If (frm.ShowDialog() <> System.Windows.Forms.DialogResult.OK) Then Exit Sub
            ' Depth of the target group, with "-9999" as GetValue's default. New groups are placed
            ' relative to it: client groups at depth minus one, their direct search and location
            ' groups at depth, and search groups under a location at depth plus one.
            Dim DepthExclusion As Integer = Convert.ToInt32(_db.GetValue($"SELECT `depth` FROM `MasterGroups` WHERE `GroupId` = {groupId};", "-9999", False))
            ' The second dialog opens only when search groups were asked for. Its result
            ' overwrites chkSearch, so canceling it turns search groups off for the rest of the
            ' run and keeps frmSearch from being read below.
            If (frm.chkSearch.Checked) Then
                frmSearch = New frmNewGroups(0, 3)

                If (frmSearch.ShowDialog() = Windows.Forms.DialogResult.OK) Then
                    frm.chkSearch.Checked = True
                Else
                    frm.chkSearch.Checked = False
                End If
            End If
            ' Raises the session GROUP_CONCAT limit so the permission row list built below is not
            ' cut short.
            _db.Execute("SET group_concat_max_len=10000;", False)
            ' Each selected line holds a group name and a client id separated by ChrW(0), so
            ' "Acme" & ChrW(0) & "42" gives name "Acme" and client id "42". A line without the
            ' separator makes Substring throw, and the outer handler then abandons the remaining
            ' selections.
            For Each masterLine As String In frm.lstSelections.SelectedItems
                Dim masterGroupName As String = masterLine.Substring(0, masterLine.IndexOf(ChrW(0)))
                Dim masterClientId As String = CLng(Val(masterLine.Substring(masterLine.IndexOf(ChrW(0)) + 1))).ToString()
                ' The client group is created under the target group with master 2; a non-positive
                ' id skips all further work for this selection.
                Dim newgroupId As Int32 = CreateNewMasterGroup(masterGroupName, DepthExclusion - 1, groupId, 2)
                If (newgroupId > 0) Then
                    Dim strpendingCtrl As String = "1"
                    ' Control stays 1 only when sync is on and neither search nor location groups
                    ' are chosen; otherwise it becomes -1. ControlID is set to the client id.
                    If ((Not frm.chkSync.Checked) Or frm.chkSearch.Checked Or frm.chkLocation.Checked) Then
                        strpendingCtrl = "-" & strpendingCtrl
                    End If
                    _db.Execute($"Update MasterGroups Set Control={strpendingCtrl},ControlID={masterClientId} Where GroupID={newgroupId};", False)
                    ' Appends the new id to Children of every ancestor. A Parents value of ",5,9,"
                    ' is trimmed to "5,9" so FIND_IN_SET matches groups 5 and 9; the same step
                    ' follows each group created below.
                    _db.Execute($"Update MasterGroups Set Children=CONCAT(Children,'{newgroupId},')  Where FIND_IN_SET(GroupID,'{_db.GetValue($"Select Parents from MasterGroups where groupID={newgroupId};", "-9999", False).TrimStart(Chr(44)).TrimEnd(Chr(44))}');", False)
                    If (frm.chkPerm.Checked) Then
                        Dim PermID As String, tempPermID As String
                        _db.Execute("SET group_concat_max_len=10000;", False)
                        PermID = _db.GetValue($"Select Permissions From Clients Where ClientID={masterClientId};", "-9999", False)
                        ' Copies the client's permission rows under a new PermID one above the
                        ' current maximum, masking each Permission value. GROUP_CONCAT packs them
                        ' into one VALUES list such as (31,2,x),(31,5,y), which is why the concat
                        ' length limit is raised first.
                        tempPermID = _db.GetValue("Select MAX(PermID)+1 from Permissions;", "-9999", False)

                        Dim tempPermLine As String = _db.GetValue($"Select GROUP_CONCAT(concat('({tempPermID},',ClassID,',',Permission & ~(8589672448),')'))  From Permissions Where PermID={PermID};", "-9999", False)

                        ' When the lookup yields the "-9999" default, nothing is inserted and the
                        ' group's Permissions column is left as created.
                        If (Not tempPermLine = "-9999") Then
                            _db.Execute($"Insert Into Permissions (PermID,ClassID,Permission) Values {tempPermLine}", False)
                            _db.Execute($"Update MasterGroups Set Permissions={tempPermID} Where GroupID={newgroupId};", False)
                        End If
                    End If
                    ' With location groups chosen, search groups are created under each location
                    ' group instead of directly under the client group.
                    If (frm.chkSearch.Checked And (Not frm.chkLocation.Checked)) Then
                        ' Runs once per client selection, so each client group gets its own copy
                        ' of every chosen search group.
                        For Each smLine As String In frmSearch.lstSelections.SelectedItems
                            Dim smGroupName As String = smLine.Substring(0, smLine.IndexOf(ChrW(0)))
                            Dim searchId As String = CLng(Val(smLine.Substring(smLine.IndexOf(ChrW(0)) + 1))).ToString()

                            ' Direct search groups sit at the target depth under the client group,
                            ' are then marked Master=1 with the search id as AutoJoinScript, and
                            ' the search form's master and limit boxes go to SearchGroupAdd.
                            Dim newSmgroupID As Int32 = CreateNewMasterGroup(smGroupName, DepthExclusion, newgroupId, 0)
                            If (newSmgroupID > 0) Then
                                _db.Execute($"Update MasterGroups Set AutoJoinScript={searchId},LimitToParent=1,Master=1 Where GroupID={newSmgroupID};", False)
                                _db.Execute($"Update MasterGroups Set Children=CONCAT(Children,'{newSmgroupID},')  Where FIND_IN_SET(GroupID,'{_db.GetValue($"Select Parents from MasterGroups where groupID={newSmgroupID};", "-9999", False).TrimStart(Chr(44)).TrimEnd(Chr(44))}');", False)
                                Call SearchGroupAdd(CInt(searchId), newSmgroupID, CInt(frmSearch.chkMaster.CheckState),
                                                    frmSearch.chkLimit.Checked, modMain.objdbCMD)
                            End If
                        Next

                    ElseIf (frm.chkLocation.Checked) Then
                        ' Location groups get control 2, negated only when sync is off; the search
                        ' and location choices that negate the client group's value do not apply
                        ' here.
                        strpendingCtrl = "2"
                        If (Not frm.chkSync.Checked) Then strpendingCtrl = "-" & strpendingCtrl
                        Using dsLocation As System.Data.DataSet = _db.ExecuteDataTable($"Select LocationID,Name from Locations Where ClientID={masterClientId};", False)
                            ' A client with no locations is skipped. Remaining selections, the
                            ' tree refresh and the publish still run, and the client group
                            ' already created stays.
                            If (IsDataSetEmpty(dsLocation)) Then Continue For
                            For Each cRow As System.Data.DataRow In dsLocation.Tables(0).Rows
                                ' Each location of the client becomes a group named after it with
                                ' master 2 and ControlID set to its location id.
                                Dim newLocationGroupId As Int32 = CreateNewMasterGroup(cRow("Name").ToString, DepthExclusion, newgroupId, 2)
                                If (newLocationGroupId > 0) Then
                                    _db.Execute($"Update MasterGroups Set Control={strpendingCtrl},ControlID={cRow("LocationID").ToString} Where GroupID={newLocationGroupId};", False)
                                    _db.Execute($"Update MasterGroups Set Children=CONCAT(Children,'{newLocationGroupId},')  Where FIND_IN_SET(GroupID,'{_db.GetValue($"Select Parents from MasterGroups where groupID={newLocationGroupId};", "-9999", False).TrimStart(Chr(44)).TrimEnd(Chr(44))}');", False)
                                    ' INSERT IGNORE skips rows already present instead of failing
                                    ' the run.
                                    _db.Execute($"insert ignore into SubGroups (GroupID,ComputerID) (SELECT {newLocationGroupId},Computers.ComputerID From Computers where LocationID={cRow("LocationID").ToString});", False)
                                    ' Queues command 16 in dbaseagentcontrol after computers are
                                    ' added, as the plain client branch below also does.
                                    _db.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (16, '');", False)
                                    If (frm.chkSearch.Checked) Then
                                        For Each smLine As String In frmSearch.lstSelections.SelectedItems
                                            Dim smGroupName As String = smLine.Substring(0, smLine.IndexOf(ChrW(0)))
                                            Dim searchId As String = CLng(Val(smLine.Substring(smLine.IndexOf(ChrW(0)) + 1))).ToString()
                                            Dim newSmgroupID As Int32 = CreateNewMasterGroup(smGroupName, DepthExclusion + 1, newLocationGroupId, 0)
                                            If (newSmgroupID > 0) Then
                                                ' Search groups under a location are always Master=0
                                                ' and use Checked with a parent limit. The search
                                                ' form's master and limit boxes apply only to search
                                                ' groups directly under the client group.
                                                _db.Execute($"Update MasterGroups Set AutoJoinScript={searchId},LimitToParent=1,Master=0 Where GroupID={newSmgroupID};", False)
                                                _db.Execute($"Update MasterGroups Set Children=CONCAT(Children,'{newSmgroupID},')  Where FIND_IN_SET(GroupID,'{_db.GetValue($"Select Parents from MasterGroups where groupID={newSmgroupID};", "-9999", False).TrimStart(Chr(44)).TrimEnd(Chr(44))}');", False)
                                                Call SearchGroupAdd(CInt(searchId), newSmgroupID,
                                                                    CInt(System.Windows.Forms.CheckState.Checked),
                                                                    True, modMain.objdbCMD)
                                            End If
                                        Next
                                    End If
                                End If
                            Next
                        End Using
                    Else
                        ' With neither search nor location groups chosen, all of the client's
                        ' computers go straight into the client group.
                        _db.Execute($"insert ignore into SubGroups (GroupID,ComputerID) (SELECT {newgroupId},Computers.ComputerID From Computers where ClientID={masterClientId});", False)
                        _db.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (16, '');", False)
                    End If
                End If
            Next
            ' Runs once after every selection, including clients skipped for having no locations,
            ' so the tree and listeners see every group created in this run.
            FullTreeRefresh(Nothing)
            MessageService.Publish(New ModifyGroupEventMessage(ModifyGroupEventMessage.ActionType.Update, groupId, New List(Of ModifyGroupEventMessage.PropertyName) From {
                    ModifyGroupEventMessage.PropertyName.Children}))
        Catch ex As Exception
            ' Nothing here undoes earlier statements, so groups and rows written before a failure
            ' remain after it is logged.
            g_Logger.LogEvent($"Error adding client to group. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
        Finally
            If (frmSearch IsNot Nothing) Then frmSearch.Dispose()
            If (frm IsNot Nothing) Then frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a child of groupId by selecting the parent's own row. Parents becomes the parent's
    ''' Parents plus its id and a comma, fullname becomes the parent's fullname, a dot and the new
    ''' name, Children starts as "," and GroupType is copied. Values go in as query parameters, and
    ''' the return is LastInsertedId, which callers test for a positive value before using it.
    ''' </summary>
    Private Function CreateNewMasterGroup(groupName As String, depth As Integer, groupId As Integer, master As Integer) As Integer
        Dim query As New ParameterizedQuery3
        With query
            .Query = "Insert into MasterGroups (ParentID,Parents,Name,Depth,fullname,Children,GroupType,Master,`GUID`) (select GroupID,CONVERT(CONCAT(Parents,GroupID,',') using latin1),@GroupName,@Depth,CONVERT(CONCAT(Fullname,'.',@GroupName) using latin1),',',GroupType,@Master,uuid() from MasterGroups where GroupID=@GroupId);"
            .Parameters = {New EvvaLin.Interfaces.QueryParameter("@GroupName", groupName),
                New EvvaLin.Interfaces.QueryParameter("@Depth", depth.ToString),
                New EvvaLin.Interfaces.QueryParameter("@Master", master.ToString),
                New EvvaLin.Interfaces.QueryParameter("@GroupId", groupId.ToString)}
        End With
        _db.ParameterizedNonQuery(query, False)
        Return Convert.ToInt32(query.LastInsertedId)
    End Function

End Class
End Namespace
