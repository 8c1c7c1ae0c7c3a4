' Opens the permission window for one user, and reuses a window that is already open for that user
' instead of creating a second one. MayExecute checks the logged-in user's rights, and CanExecute
' screens the parameter. Execute reduces an integer id, a User or a one-user collection to an
' integer id. OpenUserPermissionWindow then looks that id's window up in g_OpenWindows.
Imports System.Collections.Generic
Imports System.Windows
Imports EvvaLinCommon
Imports IxbeDor.Classes
Imports MireVia.ControlCenter
Imports EVVALIN.NET.PresentationLayer.Classes
Imports MireVia.ViewModels.User
Imports MireVia.ViewModels
Imports System.Linq

Namespace Commands.User
    Public Class OpenUserPermissionWindowCommand

        Inherits CommandBase

        Public Sub New(dal As IControlCenterDAL)
            _acceptableModels = New Dictionary(Of CommandHelpers.ModelType, Boolean) From {
                {CommandHelpers.ModelType.User, False}
            }

            _dal = dal
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Open User Permission Window"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As System.Guid
            Get
                Return Constants.OpenUserPermissionWindowCommandGuid
            End Get
        End Property

        Public Overrides Function MayExecute(parameter As Object) As Boolean
            ' Depends only on the logged-in user's Permissions right, so it gives the same answer
            ' whatever the parameter is.
            Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Permissions)
        End Function

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            ' Integer ids must be positive, so 0 and negative ids are refused. Any other parameter
            ' is judged against _acceptableModels under this command's name.
            Return If(TypeOf parameter Is Integer,
                        CInt(parameter) > 0,
                        CommandHelpers.IsParameterAnAcceptableModel(parameter, Me.CommandName, _acceptableModels))
        End Function

        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is Integer Then
                OpenUserPermissionWindow(CInt(parameter))
            ElseIf TypeOf parameter Is EvvaLin.Models.User Then
                OpenUserPermissionWindow(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.User).Id))
            ElseIf TypeOf parameter Is IEnumerable(Of EvvaLin.Models.User) Then
                ' Single throws unless the collection holds exactly one user.
                OpenUserPermissionWindow(Convert.ToInt32(DirectCast(parameter, IEnumerable(Of EvvaLin.Models.User)).Single.Id))
            End If
        End Sub

        Private Sub OpenUserPermissionWindow(userId As Integer)
            ' The key embeds the id: for example, 42 gives "User\User Permissions - Id:42", so
            ' each user gets a separate window entry.
            Dim formName As String = String.Format("User\User Permissions - Id:{0}", userId)

            Dim window As frmUserPerm
            If g_OpenWindows.List.ContainsKey(formName) Then
                window = CType(g_OpenWindows.List(formName), frmUserPerm)
                BringFormToFront(window)
            Else
                window = New frmUserPerm(userId)
                g_OpenWindows.List.Add(formName, window)
                SetupWindow(window, formName, False, True, False)
                ' The audit record is written only when a new window is created, not when an
                ' existing one is brought to the front.
                _dal.AuditAction(formName, AuditActions.OpenWindow, userId, "")
            End If
        End Sub

    End Class
End Namespace
