Imports System
Imports System.Diagnostics
Imports System.Windows.Input
Imports IxbeDor.Interfaces

''' <summary>
''' A command whose sole purpose is to relay its functionality to other
''' objects by invoking delegates. The default return value for the CanExecute
''' method is 'true'.
''' </summary>
Public Class RelayCommand
    Implements ICommand
    Implements IPermissionCommand
    Implements IDisposable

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

    ''' <summary>
    ''' Creates a command that also asks mayExecute whether the user may run it at all.
    ''' </summary>
    ''' <param name="mayExecute">The permission logic; Nothing means anybody may.</param>
    ''' <param name="mayExecuteChanges">True when the command changes data.</param>
    ''' <param name="defaultParameter">Used in place of a parameter of Nothing.</param>
    Public Sub New(ByVal execute As Action(Of Object), ByVal canExecute As Predicate(Of Object), ByVal mayExecute As Predicate(Of Object),
                   Optional ByVal mayExecuteChanges As Boolean = False, Optional ByVal defaultParameter As Object = Nothing)
        Me.New(execute, canExecute)
        _mayExecute = mayExecute
        _mayExecuteChanges = mayExecuteChanges
        _defaultParameter = defaultParameter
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
        If _disposed Then Return False
        Return If(_canExecute Is Nothing, True, _canExecute(If(parameter, _defaultParameter)))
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
        If _disposed Then Return
        _execute(If(parameter, _defaultParameter))
    End Sub

#End Region

#Region "IDisposable Members"

    ''' <summary>
    ''' A disposed command (its menu or tile is gone) no longer runs: CanExecute is False and
    ''' Execute does nothing.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _disposed = True
    End Sub

#End Region

#Region "IPermissionCommand Members"

    ''' <summary>
    ''' Whether the signed-in user may run the command; True when no permission logic was given.
    ''' </summary>
    Public Function MayExecute(ByVal parameter As Object) As Boolean Implements IPermissionCommand.MayExecute
        Return If(_mayExecute Is Nothing, True, _mayExecute(If(parameter, _defaultParameter)))
    End Function

    Public ReadOnly Property MayExecuteChanges As Boolean Implements IPermissionCommand.MayExecuteChanges
        Get
            Return _mayExecuteChanges
        End Get
    End Property

    ''' <summary>
    ''' A relay command is named after the method it relays to.
    ''' </summary>
    Public ReadOnly Property CommandName As String Implements IPermissionCommand.CommandName
        Get
            Return _execute.Method.Name
        End Get
    End Property

    ''' <summary>
    ''' Relay commands are not registered with the command service, so they carry no key.
    ''' </summary>
    Public ReadOnly Property CommandKey As Guid Implements IPermissionCommand.CommandKey
        Get
            Return Guid.Empty
        End Get
    End Property

#End Region

#Region "Fields"

    Private ReadOnly _canExecute As Predicate(Of Object)
    Private ReadOnly _execute As Action(Of Object)
    Private ReadOnly _mayExecute As Predicate(Of Object)
    Private ReadOnly _mayExecuteChanges As Boolean
    Private ReadOnly _defaultParameter As Object
    Private _disposed As Boolean

#End Region
End Class
