' Lets a user add new subgroups under an existing group, each tied to a search chosen in a dialog.
' Execute turns an Integer id or a Group-typed TargetedObject into a group id and passes it to
' AddSearchToGroups. For each selected dialog item, that method inserts a child row, sets its
' flags, appends the new id to each ancestor's Children and calls SearchGroupAdd. Then the tree is
' refreshed and a Children update is published for the parent. Exceptions in that work are caught
' and logged.
Imports System.Windows.Forms
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Classes
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Interfaces
Imports MireVia.MessagingService.Events

Namespace Commands.Groups
Public Class AddSearchToGroup
    Inherits CommandBase

    Public Sub New(db As IDb)
        _db = db

    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Add Search to Group"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.AddSearchToGroupCommandGuid
        End Get
    End Property

    Private ReadOnly Property MessageService As IMessagingService
        Get
            Return _messagingService
        End Get
    End Property

    Public Overrides Function MayExecute(parameter As Object) As Boolean
        Return (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageSearches) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageGroups))

    End Function

    ''' <summary>
    ''' Only a positive id passes: an Integer above 0, or a Group TargetedObject whose TargetId is
    ''' above 0. Nothing and other types yield False.
    ''' </summary>
    Public Overrides Function CanExecute(parameter As Object) As Boolean
        Dim result As Boolean
        If parameter Is Nothing Then
            result = False
        ElseIf TypeOf parameter Is Integer Then
            result = CInt(parameter) > 0
        ElseIf TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
            Dim TargObj As IxbeDor.Classes.TargetedObject = DirectCast(parameter, IxbeDor.Classes.TargetedObject)
            If (TargObj.TargetType = EvvaLin.Interfaces.ManagedType.Group) Then
                result = DirectCast(TargObj.TargetId, Integer) > 0
            Else
                Return False
            End If
        Else
            Return False
        End If

        Return result
    End Function

    Public Overrides Sub Execute(parameter As Object)
        ' pId stays 0 for unsupported parameter shapes, so the guard below logs and returns for
        ' them.
        Dim pId As Integer = 0

        If TypeOf parameter Is Integer Then
            pId = CInt(parameter)
        ElseIf TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
            Dim tObj As IxbeDor.Classes.TargetedObject = DirectCast(parameter, IxbeDor.Classes.TargetedObject)
            If tObj.TargetType = EvvaLin.Interfaces.ManagedType.Group Then pId = DirectCast(tObj.TargetId, Integer)
        End If

        If pId < 1 Then
            g_Logger.LogEvent("Unable to perform Add Search to Group command. Invalid group Id given.", EventLogEntryType.Error, 1, False)
            Return
        End If
        AddSearchToGroups(pId)
    End Sub

    Private Sub AddSearchToGroups(groupId As Integer)
        Try
            If groupId < 1 Then Return

            Using frmNG As New frmNewGroups(groupId, 2)
                ' Anything other than OK ends the method with no database change; Using disposes
                ' the dialog either way.
                If frmNG.ShowDialog() <> DialogResult.OK Then Return

                ' The parent's depth is read once, and one more than it is written as Depth on
                ' every new subgroup in the loop.
                Dim groupDepth As Integer = Convert.ToInt32(_db.GetValue(String.Format("SELECT `depth` FROM `MasterGroups` WHERE `GroupId` = {0};", groupId), "-9999", False))

                For Each item As String In frmNG.lstSelections.SelectedItems
                    ' Each entry holds a name and a script id separated by Chr(0): "Web" & Chr(0)
                    ' & "17" gives sName "Web" and nScript "17". Without Chr(0), Substring throws
                    ' and the outer Catch logs it, ending the loop.
                    Dim sName As String = item.Substring(0, item.IndexOf(Chr(0)))
                    Dim nScript As String = item.Substring(item.IndexOf(Chr(0)) + 1)

                    ' INSERT ... SELECT copies from the parent row. Parent 5 with Parents ",1,"
                    ' and Fullname "Root.Servers" gives a child with Parents ",1,5," and fullname
                    ' "Root.Servers.Web". Children starts as "," and GroupType is copied. A result
                    ' of 0 or less skips the follow-up steps.
                    Dim pId As Integer = _db.ExecuteSQLL("Insert into MasterGroups (ParentID,Parents,Name,Depth,fullname,Children,GroupType,`Guid`) (select GroupID," &
                        "CONVERT(CONCAT(Parents,GroupID,',') using latin1),'" & EscapeSql(sName) & "'," & CStr(groupDepth + 1) & ",CONVERT(CONCAT(Fullname,'." & EscapeSql(sName) _
                        & "') using latin1),',',GroupType,uuid() from MasterGroups where GroupID=" & CStr(groupId) & ");", False)

                    If pId > 0 Then
                        Dim limittoparent As String = "0"
                        Dim master As String = "0"

                        If frmNG.chkLimit.Checked = True Then limittoparent = "1"
                        If frmNG.chkMaster.Checked = True Then master = "1"
                        _db.Execute("Update MasterGroups Set AutoJoinScript=" & CStr(CInt(nScript)) & ",LimitToParent=" & limittoparent & ",Master=" & master &
                            " Where GroupID=" & CStr(pId) & ";", False)

                        ' The child's Parents ",1,5," is trimmed to "1,5", so FIND_IN_SET matches
                        ' groups 1 and 5 and each Children gains "17,".
                        _db.Execute("Update MasterGroups Set Children=CONCAT(Children,'" & CStr(pId) & ",') " &
                                     " Where FIND_IN_SET(GroupID,'" & EscapeSql(_db.GetValue("Select Parents from MasterGroups where groupID=" & CStr(pId) & ";", "-9999", False).TrimStart(","c).TrimEnd(","c)) & "');", False)

                        ' CInt of CheckState passes 1 when checked and 0 when unchecked.
                        SearchGroupAdd(CInt(nScript), pId, CInt(frmNG.chkMaster.CheckState), frmNG.chkLimit.Checked, objdbCMD)

                    End If
                Next

                ' Runs after the loop even if nothing was selected or every insert failed.
                FullTreeRefresh(Nothing)
                MessageService.Publish(New Events.DataEvents.ModifyGroupEventMessage(Events.DataEvents.ModifyGroupEventMessage.ActionType.Update, groupId, New List(Of Events.DataEvents.ModifyGroupEventMessage.PropertyName) From {Events.DataEvents.ModifyGroupEventMessage.PropertyName.Children}))
            End Using

        Catch ex As Exception
            g_Logger.LogEvent("Error adding search to group. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try
    End Sub

    ''' <summary>
    ''' Doubles backslashes and single quotes so the value can sit inside a quoted SQL literal:
    ''' O'Neil becomes O''Neil. Nothing is returned as is.
    ''' </summary>
    Private Shared Function EscapeSql(value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    Private ReadOnly _messagingService As IMessagingService = MessagingService.MessagingService.Instance
    Private ReadOnly _db As IDb

End Class
End Namespace
