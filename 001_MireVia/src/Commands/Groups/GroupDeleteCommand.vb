' Deletes a group chosen by id. Only when DeleteGroup reports success does it refresh the tree and
' broadcast a Delete ModifyGroupEventMessage for that id. Execute accepts an Integer or a
' Group-typed TargetedObject and logs and rejects ids below 1. The group's cached name goes to
' DeleteGroup along with the id.
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Interfaces

Namespace Commands.Groups
Public Class GroupDeleteCommand
    Inherits CommandBase

    Public Sub New(dal As IControlCenterDAL)
        _dal = dal
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Group Delete"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.GroupDeleteCommandGuid
        End Get
    End Property

    Private ReadOnly Property MessageService As IMessagingService
        Get
            Return _messagingService
        End Get
    End Property

    Public Overrides Function MayExecute(parameter As Object) As Boolean
        ' Only AllowGroupDelete is checked; ManageGroups is not required here.
        Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AllowGroupDelete)
    End Function

    ''' <summary>
    ''' Same acceptance as the other group commands: a positive Integer, or a Group TargetedObject
    ''' with a positive TargetId.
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
        Dim pId As Integer = 0

        If TypeOf parameter Is Integer Then
            pId = CInt(parameter)
        ElseIf TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
            Dim tObj As IxbeDor.Classes.TargetedObject = DirectCast(parameter, IxbeDor.Classes.TargetedObject)
            If tObj.TargetType = EvvaLin.Interfaces.ManagedType.Group Then pId = DirectCast(tObj.TargetId, Integer)
        End If

        If pId < 1 Then
            g_Logger.LogEvent("Unable to perform Open Group Command. Invalid group Id given.", EventLogEntryType.Error, 1, False)
            Return
        End If

        ' ContainsKey is checked first, so an id missing from objCache.Groups passes "" as the
        ' name. Refresh and publish are skipped when DeleteGroup returns False.
        If DeleteGroup(pId, If(objCache.Groups.ContainsKey(pId), objCache.Groups(pId), "")) Then
            FullTreeRefresh(Nothing)
            ' No property list is sent with a Delete action.
            MessageService.Publish(New Events.DataEvents.ModifyGroupEventMessage(Events.DataEvents.ModifyGroupEventMessage.ActionType.Delete, pId, Nothing))
        End If
    End Sub

    Private ReadOnly _messagingService As IMessagingService = MessagingService.MessagingService.Instance
    Private ReadOnly _dal As IControlCenterDAL

End Class
End Namespace
