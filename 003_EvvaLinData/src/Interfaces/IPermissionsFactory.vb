Namespace Interfaces
    ''' <summary>
    ''' Makes the permissions a unit of work is created with, for the user signed in now.
    ''' </summary>
    Public Interface IPermissionsFactory
        Function CreatePermissionsForCurrentUser() As IAccessPermissions
    End Interface
End Namespace
