' Builds connections from settings. CreateConnection inspects the server name and routes to
' CreateWebConnection for an http or https address. Otherwise it calls CreateDirectConnection with
' a MySQL connection string built by CreateConnectionString. Both creators validate their own
' inputs, so they can also be called directly. Both hand the global g_Logger to the connection
' they create.
Imports EvvaLin.Data.DirectConnection
Imports EvvaLin.Data.Web
Imports EvvaLin.Interfaces
Imports EvvaLinCommon
Imports MySql.Data.MySqlClient
Imports EvvaLin

Namespace EvvaLinConnection
    Public Class EvvaLinConnectionFactory
        Implements IEvvaLinConnectionFactory

        ''' <summary>
        ''' An http or https prefix is refused here because such a string is a web address. Anything
        ''' else is passed to the MySQL client factory without parsing.
        ''' </summary>
        Public Function CreateDirectConnection(connectionString As String) As IEvvaLinConnection Implements IEvvaLinConnectionFactory.CreateDirectConnection
            If String.IsNullOrEmpty(connectionString) Then
                Throw New ArgumentNullException(NameOf(connectionString))
            End If

            If connectionString.StartsWith("http://", StringComparison.InvariantCultureIgnoreCase) OrElse
               connectionString.StartsWith("https://", StringComparison.InvariantCultureIgnoreCase) Then
                Throw New ArgumentException("ConnectionString is not a valid connection string.", NameOf(connectionString))
            End If

            Dim logger As ILogger = g_Logger

            Return New DirectConnection(connectionString, MySqlClientFactory.Instance, logger)
        End Function

        ''' <summary>
        ''' All three values must be non-empty, and they are checked before the address test so
        ''' IsValidFQDN never receives a null.
        ''' </summary>
        Public Function CreateWebConnection(server As String, webUsername As String, webPassword As String) As IEvvaLinConnection Implements IEvvaLinConnectionFactory.CreateWebConnection
            If String.IsNullOrEmpty(server) Then
                Throw New ArgumentNullException(NameOf(server))
            End If

            If String.IsNullOrEmpty(webUsername) Then
                Throw New ArgumentNullException(NameOf(webUsername))
            End If

            If String.IsNullOrEmpty(webPassword) Then
                Throw New ArgumentNullException(NameOf(webPassword))
            End If

            If Not IsValidFQDN(server) Then
                Throw New ArgumentException("Server is not a valid FQDN", NameOf(server))
            End If

            Dim logger As ILogger = g_Logger

            Return New WebConnection(server, webUsername, webPassword, logger)
        End Function

        Public Function CreateConnection(connectionInformation As IEvvaLinConnectionSettings) As IEvvaLinConnection Implements IEvvaLinConnectionFactory.CreateConnection
            If connectionInformation Is Nothing Then
                Throw New ArgumentNullException(NameOf(connectionInformation))
            End If

            If String.IsNullOrEmpty(connectionInformation.ServerName) Then
                Throw New ArgumentException("Server on ConnectionInformation is invalid.", NameOf(connectionInformation))
            End If

            If IsValidFQDN(connectionInformation.ServerName) Then
                Return CreateWebConnection(connectionInformation.ServerName,
                                           connectionInformation.WebUsername,
                                           connectionInformation.WebPassword)
            Else
                Return CreateDirectConnection(CreateConnectionString(connectionInformation))
            End If
        End Function

        ''' <summary>
        ''' Overridable so a subclass can build a different string. Only server, port, database,
        ''' user, password and Encrypt (SslMode Required, else None) come from the settings; every
        ''' other option is fixed text.
        ''' </summary>
        Protected Overridable Function CreateConnectionString(connectionInformation As IEvvaLinConnectionSettings) As String
            Dim constr As String = "Data Source={0};max pool size=5;old guids = true;Convert Zero Datetime=True;Port={1};Database={2};User Id={3};Password={4};SslMode=None;Allow User Variables=True;character set=utf8;Pooling=True;"
            ' User and password are first formatted as empty and then set through the builder,
            ' which quotes values containing separators such as ';' so they cannot break the
            ' string. A Nothing username or password becomes empty.
            Dim builder As New MySqlConnectionStringBuilder(String.Format(constr, connectionInformation.ServerName, connectionInformation.Port, connectionInformation.Database, String.Empty, String.Empty))
            builder.UserID = If(connectionInformation.Username, String.Empty)
            builder.Password = If(connectionInformation.Password, String.Empty)
            If connectionInformation.Encrypt Then builder.SslMode = MySqlSslMode.Required
            Return builder.ConnectionString
        End Function

        ''' <summary>
        ''' Despite its name, this accepts any absolute URI whose scheme begins with "http" and
        ''' which has a host. A relative or malformed string throws UriFormatException and counts as
        ''' not valid. A Nothing argument would raise ArgumentNullException, which is not caught, so
        ''' both callers check for empty first.
        ''' </summary>
        Private Shared Function IsValidFQDN(server As String) As Boolean
            Try
                Dim u As New Uri(server)
                If String.IsNullOrEmpty(u.Host) OrElse Not u.Scheme.StartsWith("http", StringComparison.InvariantCultureIgnoreCase) Then
                    Return False
                End If
                Return True
            Catch ex As UriFormatException
                Return False
            End Try
        End Function
    End Class
End Namespace
