' Adapts a required action and an optional predicate to WPF's ICommand so a view can bind to
' view-model logic. Execute asks CanExecute first, so the action runs only when no predicate was
' supplied or the predicate returns True for that parameter.
Imports System.Windows
Imports System.Windows.Input
Public Class RelayCommand
    Implements ICommand

#Region "Fields"

    Private _execute As Action(Of Object)
    Private _canExecute As Predicate(Of Object)

#End Region

#Region "ctor"

    Public Sub New(ByVal execute As Action(Of Object))
        Me.New(execute, Nothing)
    End Sub

    Public Sub New(ByVal execute As Action(Of Object), ByVal canExecute As Predicate(Of Object))
        If execute Is Nothing Then
            Throw New ArgumentNullException("execute")
        End If
        _execute = execute
        _canExecute = canExecute
    End Sub

#End Region

    Public Function CanExecute(ByVal parameter As Object) As Boolean Implements System.Windows.Input.ICommand.CanExecute
        ' A Nothing predicate makes the command executable for every parameter.
        Return _canExecute Is Nothing OrElse (_canExecute(parameter))
    End Function

    Public Event CanExecuteChanged As EventHandler Implements System.Windows.Input.ICommand.CanExecuteChanged

    Public Sub Execute(ByVal parameter As Object) Implements System.Windows.Input.ICommand.Execute
        If CanExecute(parameter) AndAlso (Not _execute Is Nothing) Then
            _execute(parameter)
        End If
    End Sub

    Public Sub RaiseCanExecuteChanged()
        ' Notifies this instance's own handlers first, then asks the CommandManager to requery
        ' every bound command as well.
        RaiseEvent CanExecuteChanged(Me, EventArgs.Empty)
        System.Windows.Input.CommandManager.InvalidateRequerySuggested()
    End Sub

End Class
