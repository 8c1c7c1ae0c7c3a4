Imports System.Reflection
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
        ''' <summary>
        ''' Builds with create and registers every command class of assembly; a class that can't be
        ''' built or has no key goes to failed.
        ''' </summary>
        Sub RegisterAll(assembly As Assembly, create As Func(Of Type, IPermissionCommand), Optional failed As Action(Of Type, Exception) = Nothing)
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

        ''' <summary>
        ''' The concrete public IPermissionCommand classes of assembly, less relay commands (they
        ''' carry no key) and wrappers (every constructor takes the command they wrap, one wrapper
        ''' per menu entry). A ValidationCommand is registered after the command it validates, so it
        ''' takes the shared key.
        ''' </summary>
        Public Sub RegisterAll(assembly As Assembly, create As Func(Of Type, IPermissionCommand), Optional failed As Action(Of Type, Exception) = Nothing) Implements Interfaces.ICommandService.RegisterAll
            Dim types As Type()
            Try
                types = assembly.GetTypes()
            Catch ex As ReflectionTypeLoadException
                ' Classes whose base or interface can't be loaded are left out; the rest still register.
                types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
            End Try
            Dim commandTypes = types.Where(
                Function(t) t.IsClass AndAlso t.IsVisible AndAlso Not t.IsAbstract AndAlso Not t.ContainsGenericParameters AndAlso
                            GetType(IPermissionCommand).IsAssignableFrom(t) AndAlso
                            Not GetType(RelayCommand).IsAssignableFrom(t) AndAlso
                            Not t.GetConstructors().All(Function(c) c.GetParameters().Any(Function(p) GetType(ICommand).IsAssignableFrom(p.ParameterType)))).
                OrderBy(Function(t) GetType(Classes.ValidationCommand).IsAssignableFrom(t))
            For Each commandType In commandTypes
                Try
                    Register(create(commandType))
                Catch ex As Exception
                    If failed IsNot Nothing Then failed(commandType, ex)
                End Try
            Next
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
