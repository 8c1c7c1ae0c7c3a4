' Opens one shared window for creating a user, optionally tied to a user folder. Execute turns an
' integer or a UserFolder into a folder id, and uses 0 for anything else. UserCreateAction either
' brings the existing new-user window to the front or builds, registers and audits a new one.
Imports System.Collections.Generic
Imports System.Windows
Imports MireVia.ControlCenter
Imports EvvaLinCommon
Imports IxbeDor.Classes
Imports MireVia.ViewModels.User
Imports MireVia.ViewModels


Namespace Commands.User
    Public Class UserCreateCommand

        Inherits CommandBase

        Public Sub New(dal As IControlCenterDAL)
            _dal = dal
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Create User"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As System.Guid
            Get
                Return Constants.UserCreateCommandGuid
            End Get
        End Property


        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Permissions) AndAlso
                   g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AddUser)
        End Function

        Public Overrides Function CanExecute(parameter As Object) As Boolean
            If TypeOf parameter Is Integer Then
                ' Zero is allowed here, unlike the other user commands: 0 and 5 pass, while -1
                ' fails.
                Return CInt(parameter) > -1
            ElseIf TypeOf parameter Is EvvaLin.Models.UserFolder Then
                Dim tempId As Integer = -1
                ' The folder Id is parsed as text: "7" passes, while a non-numeric Id or "-1"
                ' fails.
                Return Integer.TryParse(DirectCast(parameter, EvvaLin.Models.UserFolder).Id, tempId) AndAlso tempId > -1
            Else
                ' Any other parameter, Nothing included, is accepted and leads to folder id 0.
                Return True
            End If
        End Function

        Public Overrides Sub Execute(parameter As Object)
            If TypeOf parameter Is Integer Then
                UserCreateAction(CInt(parameter))
            ElseIf TypeOf parameter Is EvvaLin.Models.UserFolder Then
                UserCreateAction(Convert.ToInt32(DirectCast(parameter, EvvaLin.Models.UserFolder).Id))
            Else
                UserCreateAction()
            End If
        End Sub

        Private Sub UserCreateAction(Optional folderId As Integer = 0)
            ' The key is fixed, so only one new-user window exists at a time. A later request with
            ' a different folder id reuses that window, and the new folder id is not applied.
            Dim formName As String = "New User\New User"

            Dim window As frmUsers
            If g_OpenWindows.List.ContainsKey(formName) Then
                window = CType(g_OpenWindows.List(formName), frmUsers)
                BringFormToFront(window)
            Else
                window = New frmUsers(0, folderId, _dal)
                g_OpenWindows.List.Add(formName, window)
                ' The second setup flag comes from the "Users" entry in objConfig.Windows,
                ' converted with CBool.
                SetupWindow(window, formName, CBool(objConfig.Windows("Users")), True, False)
                _dal.AuditAction(formName, AuditActions.OpenWindow, 0, "")
            End If
        End Sub

    End Class
End Namespace
