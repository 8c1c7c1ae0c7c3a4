' Calls the window opener's Schedule method with 0, but only for users who hold both maintenance
' permissions checked in MayExecute.
Imports IxbeDor.Classes.ClassUtility

Namespace Commands.Schedules
    Public Class SchedulesAddCommand
        Inherits CommandBase

        Public Sub New(ByVal windowOpener As ControlCenter.IOpenWindow)
            _windowOpener = windowOpener
        End Sub

        Private ReadOnly _windowOpener As ControlCenter.IOpenWindow

        Public Overrides ReadOnly Property CommandName As String = "Add Schedule"
        Public Overrides ReadOnly Property CommandKey As Guid = IxbeDor.Classes.Constants.SchedulesAddCommandGuid

        ''' <summary>
        ''' Both permissions are required, and AndAlso skips the second check when the first one
        ''' fails.
        ''' </summary>
        Public Overrides Function MayExecute(parameter As Object) As Boolean
            Return g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.DBModifyMaintenance) AndAlso
                g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.DBSaveMaintenance)
        End Function

        Public Overrides Sub Execute(parameter As Object)
            ' The command parameter is ignored; 0 is always passed.
            _windowOpener.Schedule(0)
        End Sub
    End Class
End Namespace
