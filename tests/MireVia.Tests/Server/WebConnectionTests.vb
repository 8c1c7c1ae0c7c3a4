Imports EvvaLin.Interfaces
Imports MireVia.EvvaLinConnection
Imports Xunit

Namespace Server
    ''' <summary>
    ''' The web connection (SQL over HTTP, used when the server name is an http address) against the
    ''' server stand-in's web service.
    ''' </summary>
    <Collection(ServerCollection.Name)>
    Public Class WebConnectionTests
        Implements IDisposable

        Private ReadOnly _server As ServerStandIn

        Public Sub New(server As ServerStandIn)
            _server = server
            ServerStandIn.Execute("DELETE FROM clients WHERE ClientID = 91101 OR Name = 'Web inserted'")
            ServerStandIn.Execute("INSERT INTO clients (ClientID, Name, City) VALUES (91101, 'Web client', 'Springfield')")
        End Sub

        <Fact>
        Public Sub ExecuteQuery_RunsTheQueryWithItsParametersOnTheServer()
            Dim connection As New WebConnection(_server.Address, "admin", "admin", New NullLogger)
            Dim query As New ParameterizedQuery With {.Query = "SELECT Name, City FROM clients WHERE ClientID = @id"}
            query.Parameters.Add(New QueryParameter("@id", "91101"))

            Dim result As DataSet = connection.ExecuteQuery(query)

            Assert.Equal(1, result.Tables(0).Rows.Count)
            Assert.Equal("Web client", CStr(result.Tables(0).Rows(0)("Name")))
            Assert.Equal("Springfield", CStr(result.Tables(0).Rows(0)("City")))
        End Sub

        <Fact>
        Public Sub ExecuteNonQuery_Version3_ReportsTheInsertedId()
            Dim connection As New WebConnection(_server.Address, "admin", "admin", New NullLogger)
            Dim query As New ParameterizedQuery3 With {.Query = "INSERT INTO clients (Name) VALUES (@name)"}
            query.Parameters.Add(New QueryParameter("@name", "Web inserted"))

            connection.ExecuteNonQuery(query)

            Assert.True(query.LastInsertedId > 0)
            Assert.Equal("Web inserted", CStr(ServerStandIn.Execute("SELECT Name FROM clients WHERE ClientID = @id", New MySql.Data.MySqlClient.MySqlParameter("@id", query.LastInsertedId))))
        End Sub

        <Fact>
        Public Sub New_WithAWrongPassword_IsRefused()
            Assert.Throws(Of DatabaseAccessException)(Function() New WebConnection(_server.Address, "admin", "not-the-password", New NullLogger))
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            ServerStandIn.Execute("DELETE FROM clients WHERE ClientID = 91101 OR Name = 'Web inserted'")
        End Sub

        Private Class NullLogger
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
    End Class
End Namespace
