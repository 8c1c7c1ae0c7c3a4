Option Explicit On
Option Strict On

Imports System.Windows.Input
Imports IxbeDor.Interfaces

Namespace Commands
    ''' <summary>
    ''' A base class for commands.
    ''' </summary>
    Public MustInherit Class CommandBase
        Implements IPermissionCommand

        ''' <summary>
        ''' Implements the CanExecuteChanged event of the command.
        ''' </summary>
        Public Custom Event CanExecuteChanged As EventHandler Implements IPermissionCommand.CanExecuteChanged
            AddHandler(value As EventHandler)
                AddHandler CommandManager.RequerySuggested, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler CommandManager.RequerySuggested, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
                ' Handlers are forwarded to CommandManager.RequerySuggested, so subscribers are not
                ' called directly. Raising the event only asks the WPF CommandManager to requery
                ' every command.
                CommandManager.InvalidateRequerySuggested()
            End RaiseEvent
        End Event

        Public MustOverride ReadOnly Property CommandName As String Implements IPermissionCommand.CommandName

        Public MustOverride ReadOnly Property CommandKey As Guid Implements IPermissionCommand.CommandKey

        Public MustOverride Sub Execute(parameter As Object) Implements IPermissionCommand.Execute

        ''' <summary>
        ''' Determines whether this command can execute.
        ''' </summary>
        ''' <param name="parameter">This parameter is not used.</param>
        ''' <returns>True</returns>
        Public Overridable Function CanExecute(parameter As Object) As Boolean Implements IPermissionCommand.CanExecute
            ' Subclasses that do not override CanExecute or MayExecute accept any parameter and
            ' any user.
            Return True
        End Function

        Public Overridable Function MayExecute(parameter As Object) As Boolean Implements IPermissionCommand.MayExecute
            Return True
        End Function

        Public Overridable ReadOnly Property MayExecuteChanges As Boolean Implements IPermissionCommand.MayExecuteChanges
            Get
                Return False
            End Get
        End Property
    End Class
End Namespace
