' Opens the editor for a new legacy custom command by passing id 0 to the window opener. It is
' allowed only when the user holds the Control Center and Custom Commands rights, plus either Task
' Scheduler or both Scripting and Macros.
Option Strict On
Option Explicit On
Option Infer Off

Imports IxbeDor.Classes

Namespace Commands.CustomCommands
    Partial Public Class CustomCommandAddCommand
        Inherits CommandBase

        Public Sub New(windowOpener As ControlCenter.IOpenWindow)
            _windowOpener = windowOpener
        End Sub

#Region "Overrides"
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Add Custom Command"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As System.Guid
            Get
                Return Constants.CustomCommandsAddCommand
            End Get
        End Property

        Public Overrides Function MayExecute(ByVal parameter As Object) As Boolean
            ' For example, a user with Control Center, Custom Commands and Scripting, but with
            ' neither Macros nor Task Scheduler, is refused.
            Return g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.ControlCenter) AndAlso
                    g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CustomCommands) AndAlso
                    (g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.TaskScheduler) OrElse
                    (g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Scripting) AndAlso
                    g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Macros)))
        End Function

        Public Overrides Sub Execute(ByVal parameter As Object)
            ' The parameter is ignored, and 0 is always passed as the command id.
            _windowOpener.LegacyCustomCommand(0)
        End Sub
#End Region

    End Class
End Namespace
