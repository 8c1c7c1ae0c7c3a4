Imports EvvaLin.ConnectionWrapper
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLinCommon
Imports MySql.Data.MySqlClient

Namespace Access
    ''' <summary>
    ''' Units of work of the console's data access for a session. The console gives the server's
    ''' address (its web address, e.g. http://server) and the session's credentials; the data is
    ''' read from the evvalin database of the MySQL server on that host (port 3306), through the
    ''' connection wrapper and a direct MySQL connection.
    ''' </summary>
    Public Class UnitOfWorkFactory
        Implements IUnitOfWorkFactory

        Public Const DefaultPort As Integer = 3306
        Public Const DefaultDatabase As String = "evvalin"

        Private ReadOnly _settings As AccessConnectionSettings
        Private ReadOnly _connectionFactory As New AccessConnectionFactory
        Private ReadOnly _serverAddress As String

        Public Sub New(serverAddress As String, username As String, password As String)
            _serverAddress = serverAddress
            _settings = New AccessConnectionSettings With {
                .ServerName = HostOf(serverAddress),
                .Username = username,
                .Password = password,
                .WebUsername = username,
                .WebPassword = password
            }
        End Sub

        ''' <summary>
        ''' The host part of an address such as http://server:80/path, or the text itself when it
        ''' is no URI (a plain host name).
        ''' </summary>
        Public Shared Function HostOf(serverAddress As String) As String
            If String.IsNullOrWhiteSpace(serverAddress) Then Throw New ArgumentNullException(NameOf(serverAddress))
            Dim uri As Uri = Nothing
            If Uri.TryCreate(serverAddress.Trim(), UriKind.Absolute, uri) AndAlso Not String.IsNullOrEmpty(uri.Host) Then
                Return uri.Host
            End If
            Return serverAddress.Trim().TrimEnd("/"c)
        End Function

        Public ReadOnly Property ConnectionSettings As IEvvaLinConnectionSettings
            Get
                Return _settings
            End Get
        End Property

        Public Function CreateUnitOfWork() As IUnitOfWork Implements IUnitOfWorkFactory.CreateUnitOfWork
            ' The context takes the wrapper and disposes it with itself (and the unit of work).
            Return New UnitOfWork(New AccessDBContext(New DBConnectionWrapper(_connectionFactory, _settings))) With {.ServerAddress = _serverAddress}
        End Function

        Private Class AccessConnectionSettings
            Implements IEvvaLinConnectionSettings
            Public Property ServerName As String Implements IEvvaLinConnectionSettings.ServerName
            Public Property Port As Integer = DefaultPort Implements IEvvaLinConnectionSettings.Port
            Public Property Database As String = DefaultDatabase Implements IEvvaLinConnectionSettings.Database
            Public Property Username As String Implements IEvvaLinConnectionSettings.Username
            Public Property Password As String Implements IEvvaLinConnectionSettings.Password
            Public Property WebUsername As String Implements IEvvaLinConnectionSettings.WebUsername
            Public Property WebPassword As String Implements IEvvaLinConnectionSettings.WebPassword
            Public Property Encrypt As Boolean Implements IEvvaLinConnectionSettings.Encrypt
            Public Property Compression As Boolean Implements IEvvaLinConnectionSettings.Compression
            Public Property SlowLink As Boolean Implements IEvvaLinConnectionSettings.SlowLink
            Public Property MaxPool As Integer = 10 Implements IEvvaLinConnectionSettings.MaxPool
            Public Property Pooling As Boolean = True Implements IEvvaLinConnectionSettings.Pooling
        End Class

        ''' <summary>
        ''' Direct MySQL connections (EvvaLin.Data.DirectConnection) for the settings given.
        ''' </summary>
        Private Class AccessConnectionFactory
            Implements IEvvaLinConnectionFactory

            Public Function CreateConnection(connectionInformation As IEvvaLinConnectionSettings) As IEvvaLinConnection Implements IEvvaLinConnectionFactory.CreateConnection
                Dim builder As New MySqlConnectionStringBuilder With {
                    .Server = connectionInformation.ServerName,
                    .Port = CUInt(connectionInformation.Port),
                    .Database = connectionInformation.Database,
                    .UserID = connectionInformation.Username,
                    .Password = connectionInformation.Password,
                    .ConvertZeroDateTime = True,
                    .AllowUserVariables = True,
                    .CharacterSet = "utf8",
                    .Pooling = connectionInformation.Pooling,
                    .MaximumPoolSize = CUInt(Math.Max(1, connectionInformation.MaxPool)),
                    .UseCompression = connectionInformation.Compression
                }
                If Not connectionInformation.Encrypt Then builder.SslMode = MySqlSslMode.None
                Return CreateDirectConnection(builder.ConnectionString)
            End Function

            Public Function CreateDirectConnection(connectionString As String) As IEvvaLinConnection Implements IEvvaLinConnectionFactory.CreateDirectConnection
                Return New DirectConnection.DirectConnection(connectionString, MySqlClientFactory.Instance, Nothing)
            End Function

            Public Function CreateWebConnection(server As String, webUsername As String, webPassword As String) As IEvvaLinConnection Implements IEvvaLinConnectionFactory.CreateWebConnection
                Throw New NotSupportedException("The data access connects to the database server directly.")
            End Function
        End Class
    End Class
End Namespace
