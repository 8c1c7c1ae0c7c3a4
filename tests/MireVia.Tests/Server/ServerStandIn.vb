Imports System.Net
Imports System.Net.Sockets
Imports MySql.Data.MySqlClient
Imports Xunit

Namespace Server
    ''' <summary>
    ''' The server stand-in (stubs/Server) started once on a free loopback port for the tests of
    ''' this folder. One server for all of them: WebConnection keeps one shared client and, when the
    ''' server changes, first finishes the session on the old one.
    ''' </summary>
    Public NotInheritable Class ServerStandIn
        Implements IDisposable

        Public Const ConnectionString As String = "Server=127.0.0.1;Port=3306;Database=evvalin;User Id=admin;Password=admin;Convert Zero Datetime=True;Allow User Variables=True;SslMode=None;"

        Private ReadOnly _host As Global.Server.ServerHost

        Public Sub New()
            Dim probe As New TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
            _host = New Global.Server.ServerHost(New Global.Server.ServerSettings With {
                .Port = port,
                .FilesFolder = IO.Path.Combine(IO.Path.GetTempPath(), "server-standin-tests"),
                .Database = ConnectionString})
            _host.Start()
            Address = _host.Prefix.TrimEnd("/"c)
        End Sub

        ''' <summary>
        ''' http://127.0.0.1:port (no slash at the end).
        ''' </summary>
        Public ReadOnly Property Address As String

        ''' <summary>
        ''' Runs a statement with parameters straight on the database, beside the code under test.
        ''' </summary>
        Public Shared Function Execute(sql As String, ParamArray parameters As MySqlParameter()) As Object
            Using connection As New MySqlConnection(ConnectionString), command As New MySqlCommand(sql, connection)
                command.Parameters.AddRange(parameters)
                connection.Open()
                Return command.ExecuteScalar()
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            _host.Dispose()
        End Sub
    End Class

    <CollectionDefinition(ServerCollection.Name)>
    Public Class ServerCollection
        Implements ICollectionFixture(Of ServerStandIn)
        Public Const Name As String = "Server stand-in"
    End Class
End Namespace
