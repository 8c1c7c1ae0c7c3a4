Imports System.Data.Common
Imports EvvaLin.Interfaces
Imports EvvaLinCommon

Namespace DirectConnection
    ''' <summary>
    ''' IEvvaLinConnection straight to the database server through an ADO.NET provider factory
    ''' (MySqlClientFactory). Each call opens a pooled connection, runs its statement and closes
    ''' it again; parameter values arrive as text and are bound as such, or as themselves where
    ''' the sender gave the value (QueryParameter.Value).
    ''' </summary>
    Public Class DirectConnection
        Implements IEvvaLinConnection

        Private ReadOnly _connectionString As String
        Private ReadOnly _factory As DbProviderFactory
        Private ReadOnly _logger As ILogger

        Public Sub New(connectionString As String, factory As DbProviderFactory, logger As ILogger)
            If String.IsNullOrEmpty(connectionString) Then Throw New ArgumentNullException(NameOf(connectionString))
            If factory Is Nothing Then Throw New ArgumentNullException(NameOf(factory))
            _connectionString = connectionString
            _factory = factory
            _logger = logger

            Dim builder As DbConnectionStringBuilder = _factory.CreateConnectionStringBuilder()
            builder.ConnectionString = connectionString
            Dim server As Object = Nothing
            If builder.TryGetValue("Server", server) OrElse builder.TryGetValue("Data Source", server) Then
                Me.ServerName = CStr(server)
            End If
        End Sub

        Public Property ServerName As String Implements IEvvaLinConnection.ServerName

        ''' <summary>
        ''' Whether the server offers SSL (its have_ssl variable).
        ''' </summary>
        Public ReadOnly Property SSLAvailable As Boolean Implements IEvvaLinConnection.SSLAvailable
            Get
                Dim result As DataSet = ExecuteQuery("SHOW VARIABLES LIKE 'have_ssl'")
                Return result.Tables(0).Rows.Count > 0 AndAlso String.Equals(CStr(result.Tables(0).Rows(0)(1)), "YES", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        Public Function GetDatabases() As IEnumerable(Of String) Implements IEvvaLinConnection.GetDatabases
            Return (From row As DataRow In ExecuteQuery("SHOW DATABASES").Tables(0).Rows Select CStr(row(0))).ToList()
        End Function

        Public Sub ExecuteNonQuery(sql As String) Implements IEvvaLinConnection.ExecuteNonQuery
            ExecuteNonQuery(New ParameterizedQuery With {.Query = sql})
        End Sub

        Public Sub ExecuteNonQuery(query As IParameterizedQuery) Implements IEvvaLinConnection.ExecuteNonQuery
            Run(query, Sub(command) command.ExecuteNonQuery())
        End Sub

        ''' <summary>
        ''' Writes data as the one binary parameter named parameterName (e.g. ?img).
        ''' </summary>
        Public Sub ExecuteNonQuery(sql As String, parameterName As String, data() As Byte) Implements IEvvaLinConnection.ExecuteNonQuery
            Using connection As DbConnection = OpenConnection(), command As DbCommand = connection.CreateCommand()
                command.CommandText = sql
                Dim parameter As DbParameter = command.CreateParameter()
                parameter.ParameterName = parameterName
                parameter.DbType = DbType.Binary
                parameter.Value = If(data, CType(DBNull.Value, Object))
                command.Parameters.Add(parameter)
                command.ExecuteNonQuery()
            End Using
        End Sub

        Public Function ExecuteQuery(sql As String) As DataSet Implements IEvvaLinConnection.ExecuteQuery
            Return ExecuteQuery(New ParameterizedQuery With {.Query = sql})
        End Function

        ''' <summary>
        ''' One table per result set of the statement.
        ''' </summary>
        Public Function ExecuteQuery(query As IParameterizedQuery) As DataSet Implements IEvvaLinConnection.ExecuteQuery
            Dim result As New DataSet
            Run(query, Sub(command)
                           Using adapter As DbDataAdapter = _factory.CreateDataAdapter()
                               adapter.SelectCommand = command
                               adapter.Fill(result)
                           End Using
                       End Sub)
            Return result
        End Function

        ''' <summary>
        ''' The first column of the first row as text; Nothing when there is no row or it is NULL.
        ''' </summary>
        Public Function ExecuteScalarQuery(sql As String) As String Implements IEvvaLinConnection.ExecuteScalarQuery
            Return ExecuteScalarQuery(New ParameterizedQuery With {.Query = sql})
        End Function

        Public Function ExecuteScalarQuery(query As IParameterizedQuery) As String Implements IEvvaLinConnection.ExecuteScalarQuery
            Dim value As Object = Nothing
            Run(query, Sub(command) value = command.ExecuteScalar())
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return Nothing
            Return Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Function ExecuteNonQueryAsync(query As IParameterizedQuery) As Task Implements IEvvaLinConnection.ExecuteNonQueryAsync
            Return Task.Run(Sub() ExecuteNonQuery(query))
        End Function

        Public Function ExecuteQueryAsync(query As IParameterizedQuery) As Task(Of DataSet) Implements IEvvaLinConnection.ExecuteQueryAsync
            Return Task.Run(Function() ExecuteQuery(query))
        End Function

        Public Function ExecuteScalarQueryAsync(query As IParameterizedQuery) As Task(Of String) Implements IEvvaLinConnection.ExecuteScalarQueryAsync
            Return Task.Run(Function() ExecuteScalarQuery(query))
        End Function

        ''' <summary>
        ''' Values arrive as text, each written by its sender's ToString. A date comes in the
        ''' current culture's general form (e.g. "12/15/2026 22:00:00"), which the server does not
        ''' read, so text in exactly that form is bound as a date; all other text as it is.
        ''' </summary>
        Private Shared Function ParameterValue(data As String) As Object
            If data Is Nothing Then Return DBNull.Value
            Dim format As Globalization.DateTimeFormatInfo = Globalization.CultureInfo.CurrentCulture.DateTimeFormat
            Dim asDate As Date
            If Date.TryParseExact(data, format.ShortDatePattern & " " & format.LongTimePattern, Globalization.CultureInfo.CurrentCulture, Globalization.DateTimeStyles.None, asDate) Then
                Return asDate
            End If
            Return data
        End Function

        Private _disposed As Boolean

        ''' <summary>
        ''' Connections are closed after each call; a disposed connection refuses further calls.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _disposed = True
        End Sub

        Private Function OpenConnection() As DbConnection
            If _disposed Then Throw New ObjectDisposedException(NameOf(DirectConnection))
            Dim connection As DbConnection = _factory.CreateConnection()
            connection.ConnectionString = _connectionString
            connection.Open()
            Return connection
        End Function

        ''' <summary>
        ''' Runs the query on a fresh connection. A version 3 query gets its timeout, and the id of
        ''' the row it inserted is written back to it.
        ''' </summary>
        Private Sub Run(query As IParameterizedQuery, execute As Action(Of DbCommand))
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Using connection As DbConnection = OpenConnection(), command As DbCommand = connection.CreateCommand()
                command.CommandText = query.Query
                If query.Parameters IsNot Nothing Then
                    For Each queryParameter In query.Parameters
                        Dim parameter As DbParameter = command.CreateParameter()
                        parameter.ParameterName = queryParameter.Name
                        Dim typed = TryCast(queryParameter, QueryParameter)
                        parameter.Value = If(typed IsNot Nothing AndAlso typed.Value IsNot Nothing, typed.Value, ParameterValue(queryParameter.Data))
                        command.Parameters.Add(parameter)
                    Next
                End If
                Dim query3 = TryCast(query, IParameterizedQuery3)
                If query3 IsNot Nothing AndAlso query3.Timeout > 0 Then
                    command.CommandTimeout = query3.Timeout
                End If

                execute(command)

                If query3 IsNot Nothing Then
                    command.Parameters.Clear()
                    command.CommandText = "SELECT LAST_INSERT_ID()"
                    query3.LastInsertedId = Convert.ToInt64(command.ExecuteScalar())
                End If
            End Using
            If _logger IsNot Nothing Then
                _logger.Trace("SQL ({0} ms): {1}", sw.ElapsedMilliseconds.ToString(), query.Query)
            End If
        End Sub
    End Class
End Namespace
