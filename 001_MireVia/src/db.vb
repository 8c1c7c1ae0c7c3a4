Imports EvvaLinCommon
Imports EvvaLin.Interfaces
Imports MireVia.EvvaLinConnection
Imports MySql.Data.MySqlClient

''' <summary>
''' The database class every form queries through (objdbLogin, objdbfrm, objdbCMD ...). Each
''' instance holds its own connection, made by EvvaLinConnectionFactory from objConfig: a direct
''' MySQL connection, or the web service when the server name is an http(s) URL.
''' </summary>
Public Class db
    Implements Interfaces.IDb, IDisposable

    ''' <summary>
    ''' The last statement a caller built; many callers set it and then pass it back in.
    ''' </summary>
    Public SQLString As String = ""

    Private m_Connection As IEvvaLinConnection
    Private ReadOnly m_Settings As IEvvaLinConnectionSettings
    Private ReadOnly m_Lock As New Object
    Private m_Busy As Boolean

    ''' <summary>
    ''' Connects with the signed-in settings (objConfig).
    ''' </summary>
    Public Sub New()
        Me.New(objConfig)
    End Sub

    Public Sub New(settings As IEvvaLinConnectionSettings)
        m_Settings = settings
        Open()
    End Sub

    Private m_MySqlConnection As MySqlConnection
    Private Shared ReadOnly s_ByConnection As New Runtime.CompilerServices.ConditionalWeakTable(Of MySqlConnection, db)

    ''' <summary>
    ''' Builds the connection string exactly as the connection factory does.
    ''' </summary>
    Private Class ConnectionStringBuilder
        Inherits EvvaLinConnectionFactory
        Public Function Build(settings As IEvvaLinConnectionSettings) As String
            Return CreateConnectionString(settings)
        End Function
    End Class

    ''' <summary>
    ''' The plain MySQL connection of this db, which the helper modules (LoadVariables, modTicket
    ''' ...) are handed; Nothing when the server is reached through the web service.
    ''' </summary>
    Public ReadOnly Property Conn As MySqlConnection
        Get
            If m_Settings Is Nothing OrElse m_Settings.ServerName Is Nothing OrElse m_Settings.ServerName.StartsWith("http", StringComparison.OrdinalIgnoreCase) Then Return Nothing
            SyncLock m_Lock
                If m_MySqlConnection Is Nothing Then
                    m_MySqlConnection = New MySqlConnection(New ConnectionStringBuilder().Build(m_Settings))
                    s_ByConnection.Add(m_MySqlConnection, Me)
                End If
                If m_MySqlConnection.State <> ConnectionState.Open Then m_MySqlConnection.Open()
                Return m_MySqlConnection
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' The db a connection handed out by Conn belongs to (objdbfrm for any other).
    ''' </summary>
    Public Shared Function FromConnection(conn As MySqlConnection) As db
        Dim owner As db = Nothing
        If conn IsNot Nothing AndAlso s_ByConnection.TryGetValue(conn, owner) Then Return owner
        Return objdbfrm
    End Function

    Public ReadOnly Property Busy As Boolean
        Get
            Return m_Busy
        End Get
    End Property

    Public ReadOnly Property Connection As IEvvaLinConnection
        Get
            If m_Connection Is Nothing Then Open()
            Return m_Connection
        End Get
    End Property

    Public Sub Open() Implements Global.MireVia.IDb.Open
        SyncLock m_Lock
            If m_Connection Is Nothing Then
                m_Connection = New EvvaLinConnectionFactory().CreateConnection(m_Settings)
            End If
        End SyncLock
    End Sub

    Public Sub Close()
        SyncLock m_Lock
            If m_Connection IsNot Nothing Then
                m_Connection.Dispose()
                m_Connection = Nothing
            End If
            If m_MySqlConnection IsNot Nothing Then
                m_MySqlConnection.Dispose()
                m_MySqlConnection = Nothing
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Keeps an idle back channel alive: a trivial query, reopening the connection when it fails.
    ''' </summary>
    Public Function Ping() As Boolean
        Try
            Connection.ExecuteScalarQuery("SELECT 1")
            Return True
        Catch ex As Exception
            Close()
            Try
                Open()
                Return True
            Catch
            End Try
        End Try
        Return False
    End Function

    Private Sub LogSqlError(sql As String, ex As Exception)
        Try
            If g_Logger IsNot Nothing Then g_Logger.LogEvent("SQL Error: " & ex.Message & " SQL: " & sql, EventLogEntryType.Error, 1, False)
        Catch
        End Try
    End Sub

    Private Sub LogSql(sql As String)
        LastSQL = sql
    End Sub

    ''' <summary>
    ''' The statement this connection ran last (shown by the SQL debug window).
    ''' </summary>
    Public Property LastSQL As String = ""

#Region "Statements"
    ''' <summary>
    ''' Runs a statement; returns the rows it changed, or -1 when it failed.
    ''' </summary>
    Public Function Execute(sql As String, Optional logErrors As Boolean = True) As Integer Implements Global.MireVia.IDb.Execute
        m_Busy = True
        Try
            LogSql(sql)
            Dim ds As DataSet = Connection.ExecuteQuery(sql & If(sql.TrimEnd().EndsWith(";"), "", ";") & " SELECT ROW_COUNT();")
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(ds.Tables.Count - 1).Rows.Count > 0 Then
                Return CInt(ds.Tables(ds.Tables.Count - 1).Rows(0)(0))
            End If
            Return 0
        Catch ex As Exception
            If logErrors Then LogSqlError(sql, ex)
            Return -1
        Finally
            m_Busy = False
        End Try
    End Function

    Public Function ExecuteNonQuery(sql As String, Optional logErrors As Boolean = True) As Integer Implements Global.MireVia.IDb.ExecuteNonQuery
        Return Execute(sql, logErrors)
    End Function

    ''' <summary>
    ''' Runs an insert and returns the id it made (LAST_INSERT_ID of the same connection), 0 when
    ''' none was made or the statement failed.
    ''' </summary>
    Public Function ExecuteSQLL(sql As String, Optional logErrors As Boolean = True) As Integer Implements Global.MireVia.IDb.ExecuteSQLL
        m_Busy = True
        Try
            LogSql(sql)
            Dim result As String = Connection.ExecuteScalarQuery(sql & If(sql.TrimEnd().EndsWith(";"), "", ";") & " SELECT IF(ROW_COUNT() > 0, LAST_INSERT_ID(), 0);")
            Dim id As Integer
            If Integer.TryParse(result, id) Then Return id
            Return 0
        Catch ex As Exception
            If logErrors Then LogSqlError(sql, ex)
            Return 0
        Finally
            m_Busy = False
        End Try
    End Function

    ''' <summary>
    ''' Runs a statement with one binary parameter (attachments, files, images).
    ''' </summary>
    Public Function CommandExecute(sql As String, parameterName As String, data As Byte(), Optional logErrors As Boolean = True) As Boolean Implements Global.MireVia.IDb.CommandExecute
        m_Busy = True
        Try
            LogSql(sql)
            Connection.ExecuteNonQuery(sql, parameterName, data)
            Return True
        Catch ex As Exception
            If logErrors Then LogSqlError(sql, ex)
            Return False
        Finally
            m_Busy = False
        End Try
    End Function

    Public Function ParameterizedNonQuery(query As IParameterizedQuery, Optional logErrors As Boolean = True) As Boolean Implements Global.MireVia.IDb.ParameterizedNonQuery
        m_Busy = True
        Try
            LogSql(query.Query)
            Connection.ExecuteNonQuery(query)
            Return True
        Catch ex As Exception
            If logErrors Then LogSqlError(query.Query, ex)
            Return False
        Finally
            m_Busy = False
        End Try
    End Function

    Public Function ParameterizedQuery(query As IParameterizedQuery, Optional logErrors As Boolean = True) As DataSet
        m_Busy = True
        Try
            LogSql(query.Query)
            Return Connection.ExecuteQuery(query)
        Catch ex As Exception
            If logErrors Then LogSqlError(query.Query, ex)
            Return Nothing
        Finally
            m_Busy = False
        End Try
    End Function

    Public Function ParameterizedScalar(query As IParameterizedQuery, Optional defaultValue As String = "") As String
        Try
            LogSql(query.Query)
            Dim result As String = Connection.ExecuteScalarQuery(query)
            If result Is Nothing Then Return defaultValue
            Return result
        Catch ex As Exception
            LogSqlError(query.Query, ex)
            Return defaultValue
        End Try
    End Function
#End Region

#Region "Queries"
    ''' <summary>
    ''' Runs a query; returns its data set, or Nothing when it failed.
    ''' </summary>
    Public Function ExecuteDataTable(sql As String, Optional logErrors As Boolean = True) As DataSet Implements Global.MireVia.IDb.ExecuteDataTable
        m_Busy = True
        Try
            LogSql(sql)
            Return Connection.ExecuteQuery(sql)
        Catch ex As Exception
            If logErrors Then LogSqlError(sql, ex)
            Return Nothing
        Finally
            m_Busy = False
        End Try
    End Function

    Public Function ExecuteDataTableWithNoTimeChange(sql As String, Optional logErrors As Boolean = True) As DataSet
        Return ExecuteDataTable(sql, logErrors)
    End Function

    Public Function ExecuteDataSet(sql As String, Optional logErrors As Boolean = True) As DataSet Implements Global.MireVia.IDb.ExecuteDataSet
        Return ExecuteDataTable(sql, logErrors)
    End Function

    ''' <summary>
    ''' First column of the first row as text; defaultValue when there is no row, the value is
    ''' NULL or the query failed.
    ''' </summary>
    Public Function GetValue(sql As String, Optional defaultValue As String = "", Optional logErrors As Boolean = True) As String Implements Global.MireVia.IDb.GetValue
        Using ds As DataSet = ExecuteDataTable(sql, logErrors)
            If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 OrElse ds.Tables(0).Columns.Count = 0 Then Return defaultValue
            Dim v As Object = ds.Tables(0).Rows(0)(0)
            If v Is Nothing OrElse IsDBNull(v) Then Return defaultValue
            If TypeOf v Is Byte() Then Return System.Text.Encoding.UTF8.GetString(DirectCast(v, Byte()))
            Return v.ToString()
        End Using
    End Function

    Public Function GetSQL(sql As String, Optional defaultValue As String = "") As String
        Return GetValue(sql, defaultValue)
    End Function

    Public Function ExecuteScalar(sql As String, Optional logErrors As Boolean = True) As Object Implements Global.MireVia.IDb.ExecuteScalar
        Using ds As DataSet = ExecuteDataTable(sql, logErrors)
            If ds Is Nothing OrElse ds.Tables.Count = 0 OrElse ds.Tables(0).Rows.Count = 0 Then Return Nothing
            Return ds.Tables(0).Rows(0)(0)
        End Using
    End Function

    ''' <summary>
    ''' The first column of every row, as text.
    ''' </summary>
    Public Function GetValues(sql As String, Optional logErrors As Boolean = True) As ArrayList Implements Global.MireVia.IDb.GetValues
        Dim result As New ArrayList
        Using ds As DataSet = ExecuteDataTable(sql, logErrors)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    If IsDBNull(dr(0)) Then
                        result.Add("")
                    ElseIf TypeOf dr(0) Is Byte() Then
                        result.Add(System.Text.Encoding.UTF8.GetString(DirectCast(dr(0), Byte())))
                    Else
                        result.Add(dr(0).ToString())
                    End If
                Next
            End If
        End Using
        Return result
    End Function

    ''' <summary>
    ''' The first row as column name -> value. With keepTypes the values keep their database
    ''' types, else they are text.
    ''' </summary>
    Public Function GetValuesTable(sql As String, Optional keepTypes As Boolean = False, Optional logErrors As Boolean = True) As Hashtable
        Dim ht As New Hashtable(StringComparer.OrdinalIgnoreCase)
        Using ds As DataSet = ExecuteDataTable(sql, logErrors)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).Rows.Count > 0 Then
                Dim dr As DataRow = ds.Tables(0).Rows(0)
                For Each col As DataColumn In ds.Tables(0).Columns
                    If keepTypes Then
                        ht(col.ColumnName) = dr(col)
                    ElseIf IsDBNull(dr(col)) Then
                        ht(col.ColumnName) = ""
                    Else
                        ht(col.ColumnName) = dr(col).ToString()
                    End If
                Next
            End If
        End Using
        Return ht
    End Function

    ''' <summary>
    ''' The first row as column name -> value (typed), for settings rows such as the config table.
    ''' </summary>
    Public Function getRowSet(sql As String) As Hashtable
        Return GetValuesTable(sql, True)
    End Function

    ''' <summary>
    ''' Every row as first column -> second column (text keys), for lookup tables.
    ''' </summary>
    Public Function GetRowsTable(sql As String, Optional logErrors As Boolean = True) As Hashtable Implements Global.MireVia.IDb.GetRowsTable
        Dim ht As New Hashtable(StringComparer.OrdinalIgnoreCase)
        Using ds As DataSet = ExecuteDataTable(sql, logErrors)
            If ds IsNot Nothing AndAlso ds.Tables.Count > 0 Then
                For Each dr As DataRow In ds.Tables(0).Rows
                    If IsDBNull(dr(0)) Then Continue For
                    Dim key As String = dr(0).ToString()
                    If ds.Tables(0).Columns.Count > 1 Then
                        ht(key) = If(IsDBNull(dr(1)), "", dr(1))
                    Else
                        ht(key) = key
                    End If
                Next
            End If
        End Using
        Return ht
    End Function

    ''' <summary>
    ''' Writes the result of a query to a comma separated file, with a header row; append adds it
    ''' to the end of the file instead of replacing the file.
    ''' </summary>
    Public Function SaveAsCSV(sql As String, fileName As String, Optional append As Boolean = False) As Boolean
        Using ds As DataSet = ExecuteDataTable(sql)
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then Return False
            Using sw As New IO.StreamWriter(fileName, append)
                Dim t As DataTable = ds.Tables(0)
                sw.WriteLine(String.Join(",", t.Columns.Cast(Of DataColumn).Select(Function(c) CsvField(c.ColumnName))))
                For Each dr As DataRow In t.Rows
                    sw.WriteLine(String.Join(",", dr.ItemArray.Select(Function(v) CsvField(If(IsDBNull(v), "", v.ToString())))))
                Next
            End Using
        End Using
        Return True
    End Function

    Private Shared Function CsvField(value As String) As String
        If value.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return """" & value.Replace("""", """""") & """"
        End If
        Return value
    End Function
#End Region

#Region "Async"
    ''' <summary>
    ''' Runs work on the calling thread and hands back its finished task: a caller that waits on
    ''' the task's Result on the UI thread then never waits for the UI thread (and the connection
    ''' serves one statement at a time anyway).
    ''' </summary>
    Private Shared Function RunHere(Of T)(work As Func(Of T)) As Task(Of T)
        Dim task As New Task(Of T)(work)
        task.RunSynchronously()
        Return task
    End Function

    Public Function ExecuteDataTableAsync(sql As String, Optional logErrors As Boolean = True) As Task(Of DataSet)
        Return RunHere(Function() ExecuteDataTable(sql, logErrors))
    End Function

    Public Function ExecuteDataTableWithNoTimeChangeAsync(sql As String, Optional logErrors As Boolean = True) As Task(Of DataSet)
        Return RunHere(Function() ExecuteDataTable(sql, logErrors))
    End Function

    Public Function GetValueAsync(sql As String, Optional defaultValue As String = "", Optional logErrors As Boolean = True) As Task(Of String)
        Return RunHere(Function() GetValue(sql, defaultValue, logErrors))
    End Function

    Public Function ExecuteAsync(sql As String, Optional logErrors As Boolean = True) As Task(Of Integer)
        Return RunHere(Function() Execute(sql, logErrors))
    End Function

    Public Function ExecuteAsync(query As IParameterizedQuery, Optional logErrors As Boolean = True) As Task(Of Boolean)
        Return RunHere(Function() ParameterizedNonQuery(query, logErrors))
    End Function

    Public Function ExecuteSQLLAsync(sql As String, Optional logErrors As Boolean = True) As Task(Of Integer)
        Return RunHere(Function() ExecuteSQLL(sql, logErrors))
    End Function
#End Region

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub
End Class
