Imports System.Windows.Input
Imports IxbeDor.Interfaces

Namespace Classes
    ''' <summary>
    ''' Puts a check (usually a confirmation prompt) in front of a command: the command runs only
    ''' when the check returns True for the parameter. Everything else is the wrapped command's.
    ''' </summary>
    Public Class ValidationCommand
        Implements IPermissionCommand

        Private ReadOnly _validate As Func(Of Object, Boolean)
        Private ReadOnly _command As IPermissionCommand

        Public Sub New(validate As Func(Of Object, Boolean), command As IPermissionCommand)
            If command Is Nothing Then Throw New ArgumentNullException("command")
            _validate = validate
            _command = command
        End Sub

        Public Custom Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged
            AddHandler(value As EventHandler)
                AddHandler _command.CanExecuteChanged, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler _command.CanExecuteChanged, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
            End RaiseEvent
        End Event

        Public ReadOnly Property CommandName As String Implements IPermissionCommand.CommandName
            Get
                Return _command.CommandName
            End Get
        End Property

        Public ReadOnly Property CommandKey As Guid Implements IPermissionCommand.CommandKey
            Get
                Return _command.CommandKey
            End Get
        End Property

        Public ReadOnly Property MayExecuteChanges As Boolean Implements IPermissionCommand.MayExecuteChanges
            Get
                Return _command.MayExecuteChanges
            End Get
        End Property

        Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
            Return _command.CanExecute(parameter)
        End Function

        Public Function MayExecute(parameter As Object) As Boolean Implements IPermissionCommand.MayExecute
            Return _command.MayExecute(parameter)
        End Function

        Public Sub Execute(parameter As Object) Implements ICommand.Execute
            If _validate Is Nothing OrElse _validate(parameter) Then
                _command.Execute(parameter)
            End If
        End Sub
    End Class
End Namespace
