' Deletes users through the data layer once the caller holds both the DeleteUser and Permissions
' rights. Execute resolves an integer id, a User or a collection of Users, and awaits DeleteUser
' for each in turn. DeleteUser refuses the logged-in account with a dialog from the injected
' window service. Otherwise it asks _dal to delete the user by the id's string form.
Imports System.Collections.Generic
Imports System.Threading.Tasks
Imports System.Windows
Imports EvvaLinCommon
Imports IxbeDor.Classes
Imports IxbeDor.Services
Imports MireVia.ViewModels.User
Imports MireVia.ViewModels
Imports System.Linq

Namespace Commands.User
    Public Class UserDeleteCommandBase

        Inherits CommandBase

        Private ReadOnly _windowService As WindowService.Interfaces.IWindowService

        Public Sub New(dal As IControlCenterDAL, windowService As WindowService.Interfaces.IWindowService)
            _acceptableModels = New Dictionary(Of CommandHelpers.ModelType, Boolean) From {
                {CommandHelpers.ModelType.User, True}
            }

            _dal = dal
            _windowService = windowService
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Delete User"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.UserDeleteCommandGuid
            End Get
        End Property


        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DeleteUser) AndAlso
                   g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Permissions)
        End Function

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return If(TypeOf parameter Is Integer,
                        CInt(parameter) > 0,
                        CommandHelpers.IsParameterAnAcceptableModel(parameter, Me.CommandName, _acceptableModels))
        End Function


        Public Overrides Async Sub Execute(parameter As Object)
            If TypeOf parameter Is Integer Then
                Await DeleteUser(CInt(parameter))
            ElseIf TypeOf parameter Is EvvaLin.Models.User Then
                Await DeleteUser(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.User).Id))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.User) Then
                ' Deletions run one after another, and each await finishes before the next user is
                ' tried. A refused account returns False and does not stop the rest of the loop.
                For Each user As EvvaLin.Models.User In DirectCast(parameter, IEnumerable(Of EvvaLin.Models.User))
                    Await DeleteUser(Convert.ToInt32(user.Id))
                Next
            End If
        End Sub

        Private Async Function DeleteUser(userId As Integer) As Task(Of Boolean)
            ' This check comes before any data call, so the signed-in account never reaches
            ' DeleteUserAsync.
            If g_Permissions.User.UserID = userId Then
                _windowService.ShowDialog(String.Format("Unable to delete user id '{0}' as it is the account you are logged in as. Please log out and request that your system administrator delete your account.", userId), "Unable to Delete User", WindowService.Enums.DialogButtons.OK)
                Return False
            End If
            ' The id is sent as text, and the Boolean from the data layer is returned unchanged.
            Return Await _dal.DeleteUserAsync(userId.ToString)
        End Function

    End Class
End Namespace
