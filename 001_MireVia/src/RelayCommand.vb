Imports System
Imports System.Diagnostics
Imports System.Windows.Input

''' <summary>
''' A command whose sole purpose is to relay its functionality to other
''' objects by invoking delegates. The default return value for the CanExecute
''' method is 'true'.
''' </summary>
Public Class RelayCommand
    Implements ICommand

#Region "Constructors"

    ''' <summary>
    ''' Creates a new command that can always execute.
    ''' </summary>
    ''' <param name="execute">The execution logic.</param>
    Public Sub New(ByVal execute As Action(Of Object))
        Me.New(execute, Nothing)
    End Sub

    ''' <summary>
    ''' Creates a new command.
    ''' </summary>
    ''' <param name="execute">The execution logic.</param>
    ''' <param name="canExecute">The execution status logic.</param>
    Public Sub New(ByVal execute As Action(Of Object), ByVal canExecute As Predicate(Of Object))
        ' Rejecting a missing action here means Execute never has to check for one.
        If execute Is Nothing Then
            Throw New ArgumentNullException("execute")
        End If

        _execute = execute
        _canExecute = canExecute
    End Sub

#End Region

#Region "ICommand Members"

    ''' <summary>
    ''' Defines the method that determines whether the command can execute in its current state.
    ''' </summary>
    ''' <param name="parameter">Data used by the command.
    ''' If the command does not require data to be passed, this object can be set to null.</param>
    ''' <returns>True if this command can be executed; otherwise, false.</returns>
    <DebuggerStepThrough>
    Public Function CanExecute(ByVal parameter As Object) As Boolean Implements ICommand.CanExecute
        ' With no predicate the command is always enabled, whatever the parameter.
        Return If(_canExecute Is Nothing, True, _canExecute(parameter))
    End Function

    ''' <summary>
    ''' Occurs when changes occur that affect whether or not the command should execute.
    ''' </summary>
    Public Custom Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged
        AddHandler(value As EventHandler)
            ' Handlers go to CommandManager.RequerySuggested, so WPF re-asks CanExecute on its own
            ' requery passes. Raising this event does nothing, so there is no per-command refresh.
            AddHandler CommandManager.RequerySuggested, value
        End AddHandler
        RemoveHandler(value As EventHandler)
            RemoveHandler CommandManager.RequerySuggested, value
        End RemoveHandler
        RaiseEvent(sender As Object, e As EventArgs)
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Defines the method to be called when the command is invoked.
    ''' </summary>
    ''' <param name="parameter">Data used by the command.
    ''' If the command does not require data to be passed, this object can be set to null.</param>
    Public Sub Execute(ByVal parameter As Object) Implements ICommand.Execute
        ' Runs with whatever parameter the binding passes, including Nothing. CanExecute is not
        ' checked again here.
        _execute(parameter)
    End Sub

#End Region

#Region "Fields"

    Private ReadOnly _canExecute As Predicate(Of Object)
    Private ReadOnly _execute As Action(Of Object)

#End Region
End Class
