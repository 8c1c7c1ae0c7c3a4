Imports System.Windows.Input

Namespace Interfaces
    ''' <summary>
    ''' A command that also knows whether the signed-in user may run it (MayExecute) apart from
    ''' whether it can run now (CanExecute).
    ''' </summary>
    Public Interface IPermissionCommand
        Inherits ICommand

        ReadOnly Property CommandName As String
        ReadOnly Property CommandKey As Guid
        Function MayExecute(parameter As Object) As Boolean
        ''' <summary>
        ''' True when the command changes data, so read-only users are kept from it.
        ''' </summary>
        ReadOnly Property MayExecuteChanges As Boolean
    End Interface
End Namespace
