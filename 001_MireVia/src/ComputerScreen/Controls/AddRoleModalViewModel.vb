' Holds the choices for adding a role: the detected roles and role types offered, the current pick
' of each, and a dialog result.
Namespace ComputerScreen.Controls

    Public Class AddRoleModalViewModel

        Public Sub New(ByVal Roles As IList(Of DetectedRoleViewModel), ByVal RoleTypes As IList(Of EvvaLinCommon.ManagedEnums.RoleAdministerType))
            Me.Roles = Roles
            Me.RoleTypes = RoleTypes
            ' Roles must hold at least one item, because First throws on an empty list; the first
            ' role and Administer are the defaults.
            SelectedRole = Roles.First
            SelectedRoleType = EvvaLinCommon.ManagedEnums.RoleAdministerType.Administer
        End Sub

        Property SelectedRole As DetectedRoleViewModel
        Property SelectedRoleType As EvvaLinCommon.ManagedEnums.RoleAdministerType
        Property DialogResult As IxbeDor.Services.IDialogService.DialogResult
        Property Roles As IList(Of DetectedRoleViewModel)
        Property RoleTypes As IList(Of EvvaLinCommon.ManagedEnums.RoleAdministerType)
    End Class

End Namespace
