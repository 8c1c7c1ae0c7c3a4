' Wraps a delegate that takes a sender and event args as a WPF ICommand, optionally gated by a
' predicate. Both Execute overloads check CanExecute first. RaiseCanExecuteChanged notifies direct
' subscribers and also asks the CommandManager to requery every command.
Imports System.Windows.Input

Public Class EventCommand
    Implements ICommand

    Dim _execute As Action(Of Object, EventArgs)
    Dim _canExecute As Predicate(Of Object)

    Public Sub New(ByVal execute As Action(Of Object, EventArgs), Optional ByVal canExecute As Predicate(Of Object) = Nothing)
        If execute Is Nothing Then
            Throw New ArgumentNullException("execute")
        End If

        _execute = execute
        _canExecute = canExecute
    End Sub

    Public Function CanExecute(ByVal parameter As Object) As Boolean Implements ICommand.CanExecute
        ' With no predicate, the command is always enabled.
        Return _canExecute Is Nothing OrElse _canExecute.Invoke(parameter)
    End Function

    Public Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged

    Public Sub Execute(ByVal eventArg As Object) Implements ICommand.Execute
        If CanExecute(eventArg) AndAlso _execute IsNot Nothing Then
            ' The sender is passed as Nothing, and the parameter must be an EventArgs or Nothing
            ' or the cast throws.
            _execute.Invoke(Nothing, CType(eventArg, EventArgs))
        End If
    End Sub

    Public Sub Execute(ByVal sender As Object, ByVal e As EventArgs)
        ' The predicate is given the event args, not the sender.
        If CanExecute(e) AndAlso _execute IsNot Nothing Then
            _execute(sender, e)
        End If
    End Sub

    Public Sub RaiseCanExecuteChanged()
        RaiseEvent CanExecuteChanged(Me, EventArgs.Empty)
        CommandManager.InvalidateRequerySuggested()
    End Sub
End Class
