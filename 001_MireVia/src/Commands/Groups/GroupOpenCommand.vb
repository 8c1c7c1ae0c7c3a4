' Opens the group form for one existing group. The id can come from five shapes: an Integer, a
' Group TargetedObject, a Group model, a sequence of Group models or a searchable-tree item.
' CanExecute checks the shape and that the id is positive. Execute repeats the dispatch without
' those checks and sends each shape to OpenGroup. The permission check happens in OpenGroup at run
' time, so a user without access gets a dialog.
Imports System.Windows.Forms
Imports EvvaLinCommon
Imports IxbeDor
Imports MireVia.ControlCenter
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces

Namespace Commands.Groups
    Public Class GroupOpenCommand
        Inherits CommandBase

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Group Open"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.GroupOpenCommandGuid
            End Get
        End Property

        Public Sub New(ByVal windowOpener As IOpenWindow)
            _windowOpener = windowOpener
        End Sub

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            ' Always True; access is decided per group id in OpenGroup.
            Return True
        End Function

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Dim result As Boolean
            If parameter Is Nothing Then
                result = False
            ElseIf TypeOf parameter Is Integer Then
                result = CInt(parameter) > 0
            ElseIf TypeOf parameter Is TargetedObject Then
                Dim TargObj As TargetedObject = DirectCast(parameter, TargetedObject)
                If (TargObj.TargetType = EvvaLin.Interfaces.ManagedType.Group) Then
                    result = DirectCast(TargObj.TargetId, Integer) > 0
                Else
                    Return False
                End If
            ElseIf TypeOf parameter Is EvvaLin.Models.Group Then
                Dim groupIdInt As Integer = -1
                ' Group.Id is a string here and must parse to an integer above 0: "12" passes,
                ' "abc" and "0" fail.
                result = Integer.TryParse(DirectCast(parameter, EvvaLin.Models.Group).Id, groupIdInt) AndAlso groupIdInt > 0
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Group) Then
                Dim groupIdInt As Integer = -1
                Dim selectedGroups As IEnumerable(Of EvvaLin.Models.Group) = DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Group))
                ' Only a selection of exactly one group qualifies; two or more make the command
                ' unavailable even if each id is valid.
                result = selectedGroups.Count = 1 AndAlso Integer.TryParse(selectedGroups.First.Id, groupIdInt) AndAlso groupIdInt > 0
            ElseIf TypeOf parameter Is IxbeDor.Controls.SearchableTree.Interfaces.IManagedSearchableTreeItem Then
                Dim treeItem As IxbeDor.Controls.SearchableTree.Interfaces.IManagedSearchableTreeItem = DirectCast(parameter, IxbeDor.Controls.SearchableTree.Interfaces.IManagedSearchableTreeItem)
                ' The tree item must be of Group type and have a positive Key.
                Return (treeItem.Type = EvvaLin.Interfaces.ManagedType.Group) AndAlso (treeItem.Key > 0)
            Else
                Return False
            End If

            Return result
        End Function

        ''' <summary>
        ''' Relies on CanExecute having passed: Convert.ToInt32 throws on a non-numeric Id, and a
        ''' sequence opens only its first group. A TargetedObject of another type does nothing.
        ''' </summary>
        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is Integer Then
                OpenGroup(CInt(parameter))
            ElseIf TypeOf parameter Is TargetedObject Then
                Dim tObj As TargetedObject = DirectCast(parameter, TargetedObject)
                If tObj.TargetType = EvvaLin.Interfaces.ManagedType.Group Then OpenGroup(DirectCast(tObj.TargetId, Integer))
            ElseIf TypeOf parameter Is EvvaLin.Models.Group Then
                OpenGroup(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.Group).Id))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.Group) Then
                OpenGroup(Convert.ToInt32(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.Group)).First.Id))
            ElseIf TypeOf parameter Is IxbeDor.Controls.SearchableTree.Interfaces.IManagedSearchableTreeItem Then
                OpenGroup(DirectCast(parameter, IxbeDor.Controls.SearchableTree.Interfaces.IManagedSearchableTreeItem).Key)
            End If
        End Sub

        Private Sub OpenGroup(groupId As Integer)
            ' CanAccessAllGroups or membership of the id in AccessGroupIDList grants access;
            ' otherwise only the permission-denied dialog is shown.
            If Not (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanAccessAllGroups) OrElse g_Permissions.AccessGroupIDList.Contains(groupId)) Then
                _windowOpener.ShowPermissionDeniedDialog(IOpenWindow.PermissionType.None)
            Else
                _windowOpener.GroupForm(groupId, False, "")
            End If
        End Sub

        Private ReadOnly _windowOpener As IOpenWindow

    End Class
End Namespace
