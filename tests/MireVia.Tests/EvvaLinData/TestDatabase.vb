Imports EvvaLin.Data.DirectConnection
Imports EvvaLin.Data.Interfaces
Imports EvvaLin.Interfaces
Imports EvvaLinCommon
Imports EvvaLinCommon.PermissionsManager
Imports MySql.Data.MySqlClient

Namespace EvvaLinData
    ''' <summary>
    ''' The pieces the program hands to UnitOfWorkFactory, for the MariaDB of the tests: settings
    ''' of this machine's server, a factory of EvvaLin.Data's DirectConnection, a logger and cache.
    ''' </summary>
    Friend Module TestDatabase
        Public Const ConnectionString As String = "Server=127.0.0.1;Port=3306;Database=evvalin;User Id=admin;Password=admin;Convert Zero Datetime=True;Allow User Variables=True;character set=utf8;"

        Public Function CreateFactory() As EvvaLin.Data.UnitOfWorkFactory
            Return New EvvaLin.Data.UnitOfWorkFactory(New TestLogger, New TestCache, New DirectConnectionFactory, New TestSettings)
        End Function

        ''' <summary>
        ''' Runs a statement with parameters straight on the server, beside the code under test.
        ''' </summary>
        Public Function Scalar(sql As String, ParamArray parameters As MySqlParameter()) As Object
            Using connection As New MySqlConnection(ConnectionString), command As New MySqlCommand(sql, connection)
                command.Parameters.AddRange(parameters)
                connection.Open()
                Return command.ExecuteScalar()
            End Using
        End Function

        Private Class TestSettings
            Implements IEvvaLinConnectionSettings
            Public Property ServerName As String = "127.0.0.1" Implements IEvvaLinConnectionSettings.ServerName
            Public Property Port As Integer = 3306 Implements IEvvaLinConnectionSettings.Port
            Public Property Database As String = "evvalin" Implements IEvvaLinConnectionSettings.Database
            Public Property Username As String = "admin" Implements IEvvaLinConnectionSettings.Username
            Public Property Password As String = "admin" Implements IEvvaLinConnectionSettings.Password
            Public Property WebUsername As String Implements IEvvaLinConnectionSettings.WebUsername
            Public Property WebPassword As String Implements IEvvaLinConnectionSettings.WebPassword
            Public Property Encrypt As Boolean Implements IEvvaLinConnectionSettings.Encrypt
            Public Property Compression As Boolean Implements IEvvaLinConnectionSettings.Compression
            Public Property SlowLink As Boolean Implements IEvvaLinConnectionSettings.SlowLink
            Public Property MaxPool As Integer = 5 Implements IEvvaLinConnectionSettings.MaxPool
            Public Property Pooling As Boolean = True Implements IEvvaLinConnectionSettings.Pooling
        End Class

        Private Class DirectConnectionFactory
            Implements IEvvaLinConnectionFactory

            Public Function CreateConnection(connectionInformation As IEvvaLinConnectionSettings) As IEvvaLinConnection Implements IEvvaLinConnectionFactory.CreateConnection
                Return CreateDirectConnection(String.Format("Server={0};Port={1};Database={2};User Id={3};Password={4};Convert Zero Datetime=True;Allow User Variables=True;character set=utf8;",
                    connectionInformation.ServerName, connectionInformation.Port, connectionInformation.Database, connectionInformation.Username, connectionInformation.Password))
            End Function

            Public Function CreateDirectConnection(connectionString As String) As IEvvaLinConnection Implements IEvvaLinConnectionFactory.CreateDirectConnection
                Return New DirectConnection(connectionString, MySqlClientFactory.Instance, New TestLogger)
            End Function

            Public Function CreateWebConnection(server As String, webUsername As String, webPassword As String) As IEvvaLinConnection Implements IEvvaLinConnectionFactory.CreateWebConnection
                Throw New NotSupportedException("The tests use the database directly.")
            End Function
        End Class

        Private Class TestLogger
            Implements ILogger
            Public Property TargetClass As Type Implements ILogger.TargetClass
            Public Sub Trace(message As String) Implements ILogger.Trace
            End Sub
            Public Sub Trace(message As String, ParamArray args() As String) Implements ILogger.Trace
            End Sub
            Public Sub Debug(message As String) Implements ILogger.Debug
            End Sub
            Public Sub Debug(message As String, ParamArray args() As String) Implements ILogger.Debug
            End Sub
            Public Sub Info(message As String) Implements ILogger.Info
            End Sub
            Public Sub Info(message As String, ParamArray args() As String) Implements ILogger.Info
            End Sub
            Public Sub Warn(message As String) Implements ILogger.Warn
            End Sub
            Public Sub Warn(message As String, ParamArray args() As String) Implements ILogger.Warn
            End Sub
            Public Sub [Error](message As String) Implements ILogger.Error
            End Sub
            Public Sub [Error](message As String, ParamArray args() As String) Implements ILogger.Error
            End Sub
            Public Sub Fatal(message As String) Implements ILogger.Fatal
            End Sub
            Public Sub Fatal(message As String, ParamArray args() As String) Implements ILogger.Fatal
            End Sub
        End Class

        Private Class TestCache
            Implements ICacheProvider
            Private ReadOnly _items As New Dictionary(Of String, Object)
            Public Function [Get](key As String) As Object Implements ICacheProvider.Get
                Dim value As Object = Nothing
                _items.TryGetValue(key, value)
                Return value
            End Function
            Public Function [Get](Of T)(key As String) As T Implements ICacheProvider.Get
                Return CType([Get](key), T)
            End Function
            Public Sub [Set](key As String, value As Object) Implements ICacheProvider.Set
                _items(key) = value
            End Sub
            Public Sub Destroy(key As String) Implements ICacheProvider.Destroy
                _items.Remove(key)
            End Sub
        End Class
    End Module

    ''' <summary>
    ''' A user's permissions as the unit of work sees them: full access, except that modifying
    ''' an entity of a type in DeniedModifications is refused.
    ''' </summary>
    Friend Class TestPermissions
        Implements IAccessPermissions

        Public Property DeniedModifications As New List(Of Type)
        Public Property UseUserCredentialsForLogin As Boolean = True Implements IAccessPermissions.UseUserCredentialsForLogin
        Public Property UnitOfWork As IUnitOfWork Implements IAccessPermissions.UnitOfWork

        Public ReadOnly Property WebAccess As Boolean Implements IAccessPermissions.WebAccess
        Public ReadOnly Property TicketBasedSecurity As Boolean Implements IAccessPermissions.TicketBasedSecurity
        Public ReadOnly Property Username As String = "admin" Implements IAccessPermissions.Username

        Public Function ClientAccess(permission As ClientPermissions, clientID As Integer) As Boolean Implements IAccessPermissions.ClientAccess
            Return True
        End Function
        Public Function ComputerAccess(permission As ComputerPermissions, computerID As Integer) As Boolean Implements IAccessPermissions.ComputerAccess
            Return True
        End Function
        Public Function ComputerAccess(permission As ContactPermissions, computerID As Integer) As Boolean Implements IAccessPermissions.ComputerAccess
            Return True
        End Function
        Public Function SystemAccess(permission As UserPermissions) As Boolean Implements IAccessPermissions.SystemAccess
            Return True
        End Function

        Public Function Filter(source As IQueryable(Of EvvaLin.Data.Models.Computer)) As IQueryable(Of EvvaLin.Data.Models.Computer) Implements IAccessPermissions.Filter
            Return source
        End Function
        Public Function Filter(source As IQueryable(Of EvvaLin.Data.Models.Client)) As IQueryable(Of EvvaLin.Data.Models.Client) Implements IAccessPermissions.Filter
            Return source
        End Function
        Public Function Filter(source As IQueryable(Of EvvaLin.Data.Models.Location)) As IQueryable(Of EvvaLin.Data.Models.Location) Implements IAccessPermissions.Filter
            Return source
        End Function
        Public Function Filter(source As IQueryable(Of EvvaLin.Data.Models.Ticket)) As IQueryable(Of EvvaLin.Data.Models.Ticket) Implements IAccessPermissions.Filter
            Return source
        End Function
        Public Function Filter(source As IQueryable(Of EvvaLin.Data.Models.User)) As IQueryable(Of EvvaLin.Data.Models.User) Implements IAccessPermissions.Filter
            Return source
        End Function
        Public Function Filter(Of T As Class)(source As IQueryable(Of T)) As IQueryable(Of T) Implements IAccessPermissions.Filter
            Return source
        End Function

        Public Function OkToDelete(entity As Object) As Boolean Implements IAccessPermissions.OkToDelete
            Return True
        End Function
        Public Function OkToAdd(entity As Object) As Boolean Implements IAccessPermissions.OkToAdd
            Return True
        End Function
        Public Function OkToModify(entity As Object) As Boolean Implements IAccessPermissions.OkToModify
            Return Not DeniedModifications.Contains(entity.GetType())
        End Function
    End Class
End Namespace
