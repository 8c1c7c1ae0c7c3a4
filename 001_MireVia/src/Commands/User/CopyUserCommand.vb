' Opens the user form as a copy of an existing user, gated by the CanAddUsers permission. An id, a
' User model or a one-item list of users is reduced to an integer id and passed to CopyUserAction.
' CopyUserAction keeps one window under "New User\Copy User": if that window is open it is only
' brought forward and the requested id is ignored, otherwise a new frmUsers is registered, set up
' and audited.
Imports EvvaLin.Models
Imports MireVia.Commands
Imports MireVia.LTDataAccess

Namespace Commands.User
Partial Public Class CopyUserCommand
    Inherits CommandBase

#Region "Constructors"

    Public Sub New(dal As IControlCenterDAL)
        ' User is the only model type CommandHelpers will accept for this command.
        _acceptableUserModels = New Dictionary(Of CommandHelpers.ModelType, Boolean) From {
        {CommandHelpers.ModelType.User, False}
        }
        _dal = dal
    End Sub

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Copy User"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.CopyUserCommandGuid
        End Get
    End Property

#End Region

#Region "Public functions"

    Public Overrides Function MayExecute(parameter As Object) As Boolean
        Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanAddUsers)
    End Function

    Public Overrides Function CanExecute(parameter As Object) As Boolean
        If TypeOf (parameter) Is Integer Then
            Return CType(parameter, Integer) > 0
        Else
            Return CommandHelpers.IsParameterAnAcceptableModel(parameter, CommandName, _acceptableUserModels)
        End If
    End Function

    Public Overrides Sub Execute(parameter As Object)
        If TypeOf parameter Is Integer Then
            CopyUserAction(CType(parameter, Integer))
            Return
        End If

        If TypeOf parameter Is EvvaLin.Models.User Then
            CopyUserAction(Convert.ToInt32(CType(parameter, EvvaLin.Models.User).Id))
            Return
        End If

        If TypeOf parameter Is IEnumerable(Of EvvaLin.Models.User) Then
            ' Single throws unless the list holds exactly one user.
            CopyUserAction(Convert.ToInt32(CType(parameter, IEnumerable(Of EvvaLin.Models.User)).Single.Id))
        End If
    End Sub

#End Region

#Region "Private functions"

    Private Sub CopyUserAction(userId As Integer)
        Dim s = "New User\Copy User"

        If g_OpenWindows.List.ContainsKey(s) Then
            BringFormToFront(CType(g_OpenWindows.List(s), frmUsers))
            Return
        End If

        ' The id is negated before it is passed, so copying user 12 gives frmUsers -12, with 0 as
        ' its second argument.
        Dim frmU = New frmUsers(-userId, 0, _dal)
        g_OpenWindows.List.Add(s, frmU)
        SetupWindow(frmU, s, CBool(objConfig.Windows("Users")), True, False)
        ' The audit records only the window key, with id 0.
        _dal.AuditAction(s, AuditActions.OpenWindow, 0, "")
    End Sub

#End Region

End Class
End Namespace
