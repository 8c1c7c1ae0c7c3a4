' Creates a group under a given parent and opens it in the group form. Execute turns an Integer or
' a Group-typed TargetedObject into a parent id. CreateGroup asks the data layer to create the
' group and passes the returned id to the window opener. Ids below 0 are logged and dropped before
' any creation happens.
Imports EvvaLinCommon

Namespace Commands.Groups
Public Class GroupCreateCommand
    Inherits CommandBase

    Public Sub New(ByVal dal As IControlCenterDAL, ByVal windowOpener As ControlCenter.IOpenWindow)
        _dal = dal
        _windowOpener = windowOpener
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Group Create"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.GroupCreateCommandGuid
        End Get
    End Property

    Public Overrides Function MayExecute(parameter As Object) As Boolean
        ' Both CreateGroup and ManageGroups must be granted.
        Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateGroup) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageGroups)
    End Function

    ''' <summary>
    ''' Unlike the delete and open commands, 0 is accepted: an Integer or Group TargetedObject id of
    ''' 0 or more passes. Nothing, negatives and other types fail.
    ''' </summary>
    Public Overrides Function CanExecute(parameter As Object) As Boolean
        Dim result As Boolean
        If parameter Is Nothing Then
            result = False
        ElseIf TypeOf parameter Is Integer Then
            result = CInt(parameter) > -1
        ElseIf TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
            Dim TargObj As IxbeDor.Classes.TargetedObject = DirectCast(parameter, IxbeDor.Classes.TargetedObject)
            If (TargObj.TargetType = EvvaLin.Interfaces.ManagedType.Group) Then
                result = DirectCast(TargObj.TargetId, Integer) > -1
            Else
                Return False
            End If
        Else
            Return False
        End If

        Return result
    End Function

    Public Overrides Sub Execute(parameter As Object)
        ' Starts at -1 so unsupported parameter types reach the negative-id log path below.
        Dim pId As Integer = -1

        If TypeOf parameter Is Integer Then
            pId = CInt(parameter)
        ElseIf TypeOf parameter Is IxbeDor.Classes.TargetedObject Then
            Dim tObj As IxbeDor.Classes.TargetedObject = DirectCast(parameter, IxbeDor.Classes.TargetedObject)
            If tObj.TargetType = EvvaLin.Interfaces.ManagedType.Group Then pId = DirectCast(tObj.TargetId, Integer)
        End If

        If pId < 0 Then
            g_Logger.LogEvent("Unable to perform Create Group Command. Invalid group Id given.", EventLogEntryType.Error, 1, False)
            Return

        End If
        CreateGroup(pId)
    End Sub

    Private Sub CreateGroup(parentId As Integer)
        If parentId < 0 Then Return

        ' The id returned by CreateNewGroup goes straight to GroupForm with the flag True, where
        ' GroupOpenCommand passes False for an existing group.
        _windowOpener.GroupForm(_dal.CreateNewGroup(parentId), True, "")
    End Sub

    Private ReadOnly _dal As IControlCenterDAL
    Private ReadOnly _windowOpener As ControlCenter.IOpenWindow

End Class
End Namespace
