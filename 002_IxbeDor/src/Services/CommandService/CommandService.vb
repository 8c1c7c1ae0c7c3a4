Imports System.Windows.Input
Imports IxbeDor.Interfaces

Namespace Services.CommandService.Interfaces
    ''' <summary>
    ''' The console's commands by key: the console registers each command once at start-up and
    ''' menus, grids and tiles fetch them by their Constants key.
    ''' </summary>
    Public Interface ICommandService
        ''' <summary>
        ''' Registers the command under its CommandKey (replacing one registered before).
        ''' </summary>
        Sub Register(command As IPermissionCommand)
        Sub Register(key As Guid, command As ICommand)
        Function Exists(key As Guid) As Boolean
        ''' <summary>
        ''' The command registered under key; KeyNotFoundException when there is none.
        ''' </summary>
        Function GetCommand(key As Guid) As ICommand
        Function TryGetCommand(key As Guid, ByRef command As ICommand) As Boolean
    End Interface
End Namespace

Namespace Services.CommandService
    Public Class CommandService
        Implements Interfaces.ICommandService

        Private ReadOnly _commands As New Dictionary(Of Guid, ICommand)
        Private ReadOnly _lock As New Object

        Public Sub Register(command As IPermissionCommand) Implements Interfaces.ICommandService.Register
            If command Is Nothing Then Throw New ArgumentNullException("command")
            Register(command.CommandKey, command)
        End Sub

        Public Sub Register(key As Guid, command As ICommand) Implements Interfaces.ICommandService.Register
            If command Is Nothing Then Throw New ArgumentNullException("command")
            If key = Guid.Empty Then Throw New ArgumentException("A command needs a key to be registered.", "key")
            SyncLock _lock
                _commands(key) = command
            End SyncLock
        End Sub

        Public Function Exists(key As Guid) As Boolean Implements Interfaces.ICommandService.Exists
            SyncLock _lock
                Return _commands.ContainsKey(key)
            End SyncLock
        End Function

        Public Function GetCommand(key As Guid) As ICommand Implements Interfaces.ICommandService.GetCommand
            Dim command As ICommand = Nothing
            If Not TryGetCommand(key, command) Then Throw New KeyNotFoundException(String.Format("No command is registered under {0}.", key))
            Return command
        End Function

        Public Function TryGetCommand(key As Guid, ByRef command As ICommand) As Boolean Implements Interfaces.ICommandService.TryGetCommand
            SyncLock _lock
                Return _commands.TryGetValue(key, command)
            End SyncLock
        End Function
    End Class
End Namespace
