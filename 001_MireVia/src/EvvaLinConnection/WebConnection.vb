' Runs SQL through a remote web service rather than a local database, using one generated SOAP
' client that every instance of the class shares. The constructor logs in with TestLogin. Only
' when the server or the credentials differ from the shared ones does it install a new client and
' attach this instance's completion handlers to it. Each query method turns the caller's query
' into the newest web query shape it can (version 1, 2 or 3) and sends it with the shared
' credentials and the current culture. For version 3 it copies LastInsertedId back into the
' caller's query, then logs the elapsed time. Async methods pass a TaskCompletionSource to the
' client as user state, and the matching callback completes it, while replacing and calling the
' shared client happen under one shared lock.
Option Strict On
Imports System.Net
Imports EvvaLin.Interfaces
Imports MireVia.WebControlCenter
Imports System.Web

Namespace EvvaLinConnection
''' <summary>
''' Instances hold no client of their own. Constructing another one with the same server and
''' credentials reuses the existing shared client and its login.
''' </summary>
Public Class WebConnection
    Inherits BaseConnection

#Region " Shared Fields "
    ''' <summary>
    ''' The single client used by every instance. Only the constructor replaces it, and only while
    ''' holding _webConnectionSyncObject.
    ''' </summary>
    Dim Shared _webConnection As WebControlCenter.WebControlCenter
    ''' <summary>
    ''' Database name returned by the last successful TestLogin. GetDatabases reports it.
    ''' </summary>
    Dim Shared _database as String
    ''' <summary>
    ''' Sent with every request, and compared in the constructor to decide whether the shared client
    ''' can be reused.
    ''' </summary>
    Dim Shared _username As String
    ''' <summary>
    ''' Like _username, sent with every call and part of the reuse check in the constructor.
    ''' </summary>
    Dim Shared _password As String
    ''' <summary>
    ''' Instance whose callback methods are attached to the current client. It is kept because
    ''' RemoveHandler with AddressOf only matches delegates bound to that same instance, so the
    ''' detach has to run on it.
    ''' </summary>
    Dim Shared _handlerOwner As WebConnection
    ''' <summary>
    ''' Guards replacement of the shared client and credentials in the constructor and their use by
    ''' query calls.
    ''' </summary>
    Dim Shared _webConnectionSyncObject As New Object
    ''' <summary>
    ''' Server string exactly as passed and compared verbatim. A server given with and without a
    ''' trailing slash therefore counts as different and causes a fresh login.
    ''' </summary>
    Dim Shared _webConnectionServer As String
#End Region

#Region " Helpers "

    ''' <summary>
    ''' Attaches the nine completion events of the shared client to this instance's callbacks. It
    ''' reads _webConnection, so it must run after the new client has been assigned.
    ''' </summary>
    Private Sub addWebDbHandlers()
        AddHandler _webConnection.ExecuteParameterizedScalarQueryCompleted, AddressOf ExecuteParameterizedScalarQueryCallback
        AddHandler _webConnection.ExecuteParameterizedScalarQuery2Completed, AddressOf ExecuteParameterizedScalarQuery2Callback
        AddHandler _webConnection.ExecuteParameterizedScalarQuery3Completed, AddressOf ExecuteParameterizedScalarQuery3Callback
        AddHandler _webConnection.ExecuteParameterizedDataTableCompleted, AddressOf ExecuteParameterizedDataTableCallback
        AddHandler _webConnection.ExecuteParameterizedDataTable2Completed, AddressOf ExecuteParameterizedDataTable2Callback
        AddHandler _webConnection.ExecuteParameterizedDataTable3Completed, AddressOf ExecuteParameterizedDataTable3Callback
        AddHandler _webConnection.ExecuteParameterizedQueryCompleted, AddressOf ExecuteParameterizedQueryCallback
        AddHandler _webConnection.ExecuteParameterizedQuery2Completed, AddressOf ExecuteParameterizedQuery2Callback
        AddHandler _webConnection.ExecuteParameterizedQuery3Completed, AddressOf ExecuteParameterizedQuery3Callback
    End Sub

    ''' <summary>
    ''' Detaches the same nine handlers. It must be called on _handlerOwner and before the old
    ''' client is disposed and cleared, since it reads _webConnection.
    ''' </summary>
    Private Sub removeWebDbHandlers()
        RemoveHandler _webConnection.ExecuteParameterizedScalarQueryCompleted, AddressOf ExecuteParameterizedScalarQueryCallback
        RemoveHandler _webConnection.ExecuteParameterizedScalarQuery2Completed, AddressOf ExecuteParameterizedScalarQuery2Callback
        RemoveHandler _webConnection.ExecuteParameterizedScalarQuery3Completed, AddressOf ExecuteParameterizedScalarQuery3Callback
        RemoveHandler _webConnection.ExecuteParameterizedDataTableCompleted, AddressOf ExecuteParameterizedDataTableCallback
        RemoveHandler _webConnection.ExecuteParameterizedDataTable2Completed, AddressOf ExecuteParameterizedDataTable2Callback
        RemoveHandler _webConnection.ExecuteParameterizedDataTable3Completed, AddressOf ExecuteParameterizedDataTable3Callback
        RemoveHandler _webConnection.ExecuteParameterizedQueryCompleted, AddressOf ExecuteParameterizedQueryCallback
        RemoveHandler _webConnection.ExecuteParameterizedQuery2Completed, AddressOf ExecuteParameterizedQuery2Callback
        RemoveHandler _webConnection.ExecuteParameterizedQuery3Completed, AddressOf ExecuteParameterizedQuery3Callback
    End Sub

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Each instance passes its logger to the base class. The shared state is rebuilt only when
    ''' nothing is installed yet or when the server, username or password differ from the stored
    ''' ones.
    ''' </summary>
    Public Sub New(server As String, username As String, password As String, logger As ILogger)
        MyBase.New(logger)

        ' This first check runs without the lock, so reusing a matching client costs neither a new
        ' client nor a login.
        If _webConnection Is Nothing OrElse _webConnectionServer <> server OrElse _username <> username OrElse _password <> password Then
            Dim newWebConnection = New WebControlCenter.WebControlCenter()
            newWebConnection.Url = server.TrimEnd("/"c) + "/Evvalin/ControlCenter.asmx"
            ' A cookie container lets this client keep cookies set by the service across calls.
            ' Decompression lets it accept compressed responses.
            newWebConnection.CookieContainer = New CookieContainer()
            newWebConnection.EnableDecompression = True

            SyncLock _webConnectionSyncObject
                ' The check is repeated under the lock because another thread may have installed a
                ' matching client after the first check.
                If _webConnection Is Nothing OrElse _webConnectionServer <> server OrElse _username <> username OrElse _password <> password Then
                    ' On success TestLogin returns the database name. The value "-1" is treated as
                    ' a failed login.
                    Dim db As String = newWebConnection.TestLogin(username, password)
                    If db = "-1" Then
                        logger.Error("WebConnection.New Response from TestLogin was -1. Server: {0}", {server})
                        Throw New DatabaseAccessException("An error occurred while trying to open connection.")
                    End If

                    ' This answer gets exactly one retry. A second "-1" or the same message again
                    ' ends in DatabaseAccessException.
                    If db.Equals("account synced, try again please", StringComparison.InvariantCultureIgnoreCase) Then
                        ' We need to test the login twice to get the database name
                        logger.Info("WebConnection.New Response from TestLogin was {0}. Trying connection again. Server: {1}", {db, server})
                        db = newWebConnection.TestLogin(username, password)
                        If db = "-1" OrElse db.Equals("account synced, try again please", StringComparison.InvariantCultureIgnoreCase) Then
                            logger.Info("WebConnection.New After a 'account synced' message the second response from TestLogin was {0}. Server: {1}", {db, server})
                            Throw New DatabaseAccessException("An error occurred while trying to open connection.")
                        End If
                    End If

                    ' Shared state is only written after a successful login. If TestLogin or
                    ' SetCulture throws, the previous connection and credentials stay in place.
                    ' Sends the culture of the thread running the constructor. Each later call
                    ' sends the current culture again.
                    newWebConnection.SetCulture(username, password, UriEscapedCultureName)
                    _database = db
                    _username = username
                    _password = password
                    ' On the first construction nothing is installed yet. Otherwise the old client
                    ' finishes its session, loses its handlers and is disposed before the new one
                    ' takes its place.
                    If _webConnection IsNot Nothing Then
                        _webConnection.FinishSession()
                        ' Detaching through _handlerOwner rather than Me matters because the
                        ' handlers were bound to whichever instance installed the old client.
                        _handlerOwner.removeWebDbHandlers()
                        _webConnection.Dispose()
                        _webConnection = Nothing
                    End If
                    _webConnectionServer = server
                    _webConnection = newWebConnection

                    ' This instance becomes the handler owner, so a later replacement detaches
                    ' exactly these delegates.
                    addWebDbHandlers()
                    _handlerOwner = Me
                    ServerName = server.ToLower().Replace("https://", "").Replace("http://", "").Replace("/", "").Replace(":", "")
                End If
            End SyncLock
        End If
    End Sub

#End Region

#Region " Async Connection Callbacks "

    ''' <summary>
    ''' Completes the TaskCompletionSource passed as user state. Cancellation is checked first, then
    ''' error, then result. The Try methods make a repeated completion harmless, and a call made
    ''' without user state is ignored.
    ''' </summary>
    Private Sub ExecuteParameterizedDataTableCallback(sender As Object, e As ExecuteParameterizedDataTableCompletedEventArgs)
        If e.UserState IsNot Nothing Then
            Dim tcs As System.Threading.Tasks.TaskCompletionSource(Of DataSet) = DirectCast(e.UserState, System.Threading.Tasks.TaskCompletionSource(Of DataSet))
            If e.Cancelled Then
                tcs.TrySetCanceled()
            Else
                If e.Error IsNot Nothing Then
                    tcs.TrySetException(e.Error)
                Else
                    tcs.TrySetResult(e.Result)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same completion pattern for the version 2 data table call, which also yields a DataSet.
    ''' </summary>
    Private Sub ExecuteParameterizedDataTable2Callback(sender As Object, e As ExecuteParameterizedDataTable2CompletedEventArgs)
        If e.UserState IsNot Nothing Then
            Dim tcs As System.Threading.Tasks.TaskCompletionSource(Of DataSet) = DirectCast(e.UserState, System.Threading.Tasks.TaskCompletionSource(Of DataSet))
            If e.Cancelled Then
                tcs.TrySetCanceled()
            Else
                If e.Error IsNot Nothing Then
                    tcs.TrySetException(e.Error)
                Else
                    tcs.TrySetResult(e.Result)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Completes with the whole ParameterizedQueryResult, so the caller can read both DataSetResult
    ''' and the returned query's LastInsertedId.
    ''' </summary>
    Private Sub ExecuteParameterizedDataTable3Callback(sender As Object, e As ExecuteParameterizedDataTable3CompletedEventArgs)
        If e.UserState IsNot Nothing Then
            Dim tcs As System.Threading.Tasks.TaskCompletionSource(Of ParameterizedQueryResult) = DirectCast(e.UserState, System.Threading.Tasks.TaskCompletionSource(Of ParameterizedQueryResult))
            If e.Cancelled Then
                tcs.TrySetCanceled()
            Else
                If e.Error IsNot Nothing Then
                    tcs.TrySetException(e.Error)
                Else
                    tcs.TrySetResult(e.Result)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Completes the string task awaited by the version 1 path of ExecuteScalarQueryAsync.
    ''' </summary>
    Private Sub ExecuteParameterizedScalarQueryCallback(sender As Object, e As ExecuteParameterizedScalarQueryCompletedEventArgs)
        If e.UserState IsNot Nothing Then
            Dim tcs As System.Threading.Tasks.TaskCompletionSource(Of String) = DirectCast(e.UserState, System.Threading.Tasks.TaskCompletionSource(Of String))
            If e.Cancelled Then
                tcs.TrySetCanceled()
            Else
                If e.Error IsNot Nothing Then
                    tcs.TrySetException(e.Error)
                Else
                    tcs.TrySetResult(e.Result)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Version 2 scalar completion, same cancel, error and result order as the others.
    ''' </summary>
    Private Sub ExecuteParameterizedScalarQuery2Callback(sender As Object,
        e As ExecuteParameterizedScalarQuery2CompletedEventArgs)
        If e.UserState IsNot Nothing Then
            Dim tcs As System.Threading.Tasks.TaskCompletionSource(Of String) = DirectCast(e.UserState, System.Threading.Tasks.TaskCompletionSource(Of String))
            If e.Cancelled Then
                tcs.TrySetCanceled()
            Else
                If e.Error IsNot Nothing Then
                    tcs.TrySetException(e.Error)
                Else
                    tcs.TrySetResult(e.Result)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Version 3 scalar completion. The caller takes StringResult and LastInsertedId from the
    ''' result.
    ''' </summary>
    Private Sub ExecuteParameterizedScalarQuery3Callback(sender As Object,
        e As ExecuteParameterizedScalarQuery3CompletedEventArgs)
        If e.UserState IsNot Nothing Then
            Dim tcs As System.Threading.Tasks.TaskCompletionSource(Of ParameterizedQueryResult) = DirectCast(e.UserState, System.Threading.Tasks.TaskCompletionSource(Of ParameterizedQueryResult))
            If e.Cancelled Then
                tcs.TrySetCanceled()
            Else
                If e.Error IsNot Nothing Then
                    tcs.TrySetException(e.Error)
                Else
                    tcs.TrySetResult(e.Result)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The Integer result is set on the task, but ExecuteNonQueryAsync only awaits it and discards
    ''' the value.
    ''' </summary>
    Private Sub ExecuteParameterizedQueryCallback(sender As Object, e As ExecuteParameterizedQueryCompletedEventArgs)
        If e.UserState IsNot Nothing Then
            Dim tcs As System.Threading.Tasks.TaskCompletionSource(Of Integer) = DirectCast(e.UserState, System.Threading.Tasks.TaskCompletionSource(Of Integer))
            If e.Cancelled Then
                tcs.TrySetCanceled()
            Else
                If e.Error IsNot Nothing Then
                    tcs.TrySetException(e.Error)
                Else
                    tcs.TrySetResult(e.Result)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Version 2 non-query completion, whose Integer result is likewise discarded by
    ''' ExecuteNonQueryAsync.
    ''' </summary>
    Private Sub ExecuteParameterizedQuery2Callback(sender As Object, e As ExecuteParameterizedQuery2CompletedEventArgs)
        If e.UserState IsNot Nothing Then
            Dim tcs As System.Threading.Tasks.TaskCompletionSource(Of Integer) = DirectCast(e.UserState, System.Threading.Tasks.TaskCompletionSource(Of Integer))
            If e.Cancelled Then
                tcs.TrySetCanceled()
            Else
                If e.Error IsNot Nothing Then
                    tcs.TrySetException(e.Error)
                Else
                    tcs.TrySetResult(e.Result)
                End If
            End If
        End If
    End Sub

     ''' <summary>
     ''' For a version 3 non-query, the result object is used only for LastInsertedId.
     ''' </summary>
     Private Sub ExecuteParameterizedQuery3Callback(sender As Object, e As ExecuteParameterizedQuery3CompletedEventArgs)
        If e.UserState IsNot Nothing Then
            Dim tcs As System.Threading.Tasks.TaskCompletionSource(Of ParameterizedQueryResult) = DirectCast(e.UserState, System.Threading.Tasks.TaskCompletionSource(Of ParameterizedQueryResult))
            If e.Cancelled Then
                tcs.TrySetCanceled()
            Else
                If e.Error IsNot Nothing Then
                    tcs.TrySetException(e.Error)
                Else
                    tcs.TrySetResult(e.Result)
                End If
            End If
        End If
    End Sub

#End Region

#Region " Execute Non Query Async "

    ''' <summary>
    ''' Faults or cancels when the callback sets an error or cancellation, because awaiting the task
    ''' rethrows it. In that case the timing is not logged.
    ''' </summary>
    Public Overrides Async Function ExecuteNonQueryAsync(query As IParameterizedQuery) As Task
        Dim sw As New Stopwatch()
        sw.Start()

        Dim newWebQuery As WebControlCenter.ParameterizedQuery = Nothing
        Dim queryVersion As Integer = ConvertToNewestWebReferenceQuery(query, newWebQuery)
        If queryVersion = 1 Then
            Dim tcs As New System.Threading.Tasks.TaskCompletionSource(Of Integer)
            ' The lock only covers starting the request and is released before the Await, since
            ' Visual Basic does not allow Await inside SyncLock.
            SyncLock _webConnectionSyncObject
                _webConnection.ExecuteParameterizedQueryAsync(_username, _password, newWebQuery, UriEscapedCultureName, tcs)
            End SyncLock
            Await tcs.Task
        ElseIf queryVersion = 2 Then
            Dim tcs As New System.Threading.Tasks.TaskCompletionSource(Of Integer)
            SyncLock _webConnectionSyncObject
                _webConnection.ExecuteParameterizedQuery2Async(_username, _password, DirectCast(newWebQuery, WebControlCenter.ParameterizedQuery2), UriEscapedCultureName, tcs)
            End SyncLock
            Await tcs.Task
        ElseIf queryVersion = 3 Then
            Dim tcs As New System.Threading.Tasks.TaskCompletionSource(Of ParameterizedQueryResult)
            SyncLock _webConnectionSyncObject
                _webConnection.ExecuteParameterizedQuery3Async(_username, _password, DirectCast(newWebQuery, WebControlCenter.ParameterizedQuery3), UriEscapedCultureName, tcs)
            End SyncLock
            Dim result As ParameterizedQueryResult = Await tcs.Task
            ' Copies the id reported by the service back into the caller's query object.
            DirectCast(query, IParameterizedQuery3).LastInsertedId = result.Query.LastInsertedId
        End If

        sw.Stop()
        ' The time measured includes the conversion and the whole wait for the callback.
        LogSQL(query, sw.Elapsed)
    End Function

    ''' <summary>
    ''' The query version used depends on which of the query interfaces
    ''' EvvaLin.Interfaces.ParameterizedQuery implements.
    ''' </summary>
    Public Overrides Sub ExecuteNonQuery(sql As String)
        Me.ExecuteNonQuery(New EvvaLin.Interfaces.ParameterizedQuery() With {.Query = sql})
    End Sub

    Public Overrides Sub ExecuteNonQuery(query As IParameterizedQuery)
        Dim sw As New Stopwatch()
        sw.Start()

        Dim newWebQuery As WebControlCenter.ParameterizedQuery = Nothing
        Dim queryVersion As Integer = ConvertToNewestWebReferenceQuery(query, newWebQuery)
        ' Unlike the async path, the lock is held for the entire round trip. Synchronous calls
        ' from all instances therefore run one at a time, and a constructor swap waits for them.
        SyncLock _webConnectionSyncObject
            If queryVersion = 1 Then
                _webConnection.ExecuteParameterizedQuery(_username, _password, newWebQuery, UriEscapedCultureName)
            ElseIf queryVersion = 2 Then
                _webConnection.ExecuteParameterizedQuery2(_username, _password, DirectCast(newWebQuery, WebControlCenter.ParameterizedQuery2), UriEscapedCultureName)
            ElseIf queryVersion = 3 Then
                Dim result As ParameterizedQueryResult = _webConnection.ExecuteParameterizedQuery3(_username, _password, DirectCast(newWebQuery, WebControlCenter.ParameterizedQuery3), UriEscapedCultureName)
                DirectCast(query, IParameterizedQuery3).LastInsertedId = result.Query.LastInsertedId
            End If
        End SyncLock

        sw.Stop()
        LogSQL(query, sw.Elapsed)
    End Sub

    ''' <summary>
    ''' The SQL text goes to CommandExecute as given, without the URL encoding that
    ''' ConvertToNewestWebReferenceQuery applies. The byte array is passed under the given parameter
    ''' name.
    ''' </summary>
    Public Overrides Sub ExecuteNonQuery(sql As String, parameterName As String, data() As Byte)
        Dim sw As New Stopwatch()
        sw.Start()
        SyncLock _webConnectionSyncObject
            _webConnection.CommandExecute(_username, _password, sql, parameterName, data, UriEscapedCultureName)
        End SyncLock
        sw.Stop()
        ' The log entry holds only the SQL text, not the byte parameter.
        LogSQL(New EvvaLin.Interfaces.ParameterizedQuery() With {.Query = sql}, sw.Elapsed)
    End Sub

#End Region

#Region " Execute Query Async "

    ''' <summary>
    ''' Returns Nothing only if no branch matches. The version 3 branch unwraps DataSetResult from
    ''' the combined result.
    ''' </summary>
    Public Overrides Async Function ExecuteQueryAsync(query As IParameterizedQuery) As Task(Of DataSet)
        Dim sw As New Stopwatch()
        sw.Start()

        Dim newWebQuery As WebControlCenter.ParameterizedQuery = Nothing
        Dim queryVersion As Integer = ConvertToNewestWebReferenceQuery(query, newWebQuery)

        Dim resultDataSet As DataSet = Nothing
        If queryVersion = 1 Then
            Dim tcs As New System.Threading.Tasks.TaskCompletionSource(Of DataSet)
            SyncLock _webConnectionSyncObject
                _webConnection.ExecuteParameterizedDataTableAsync(_username, _password, newWebQuery, UriEscapedCultureName, tcs)
            End SyncLock
            resultDataSet = Await tcs.Task
        ElseIf queryVersion = 2 Then
            Dim tcs As New System.Threading.Tasks.TaskCompletionSource(Of DataSet)
            SyncLock _webConnectionSyncObject
                _webConnection.ExecuteParameterizedDataTable2Async(_username, _password, DirectCast(newWebQuery, WebControlCenter.ParameterizedQuery2), UriEscapedCultureName, tcs)
            End SyncLock
            resultDataSet = Await tcs.Task
        ElseIf queryVersion = 3 Then
            Dim tcs As New System.Threading.Tasks.TaskCompletionSource(Of ParameterizedQueryResult)
            SyncLock _webConnectionSyncObject
                _webConnection.ExecuteParameterizedDataTable3Async(_username, _password, DirectCast(newWebQuery, WebControlCenter.ParameterizedQuery3), UriEscapedCultureName, tcs)
            End SyncLock
            Dim result As ParameterizedQueryResult = Await tcs.Task
            ' Version 3 wraps the DataSet and the updated query in one result, so both are taken
            ' from it here.
            resultDataSet = result.DataSetResult
            DirectCast(query, IParameterizedQuery3).LastInsertedId = result.Query.LastInsertedId
        End If

        sw.Stop()
        LogSQL(query, sw.Elapsed)
        Return resultDataSet
    End Function

    ''' <summary>
    ''' Plain SQL is wrapped in a query object with no parameters and routed through the overload
    ''' below.
    ''' </summary>
    Public Overrides Function ExecuteQuery(sql As String) As DataSet
        Return Me.ExecuteQuery(New EvvaLin.Interfaces.ParameterizedQuery() With {.Query = sql})
    End Function

    ''' <summary>
    ''' Same branching as ExecuteQueryAsync, but blocking and under the lock for the whole call.
    ''' </summary>
    Public Overrides Function ExecuteQuery(query As IParameterizedQuery) As DataSet
        Dim sw As New Stopwatch()
        sw.Start()

        Dim newWebQuery As WebControlCenter.ParameterizedQuery = nothing
        Dim queryVersion As Integer = ConvertToNewestWebReferenceQuery(query, newWebQuery)

        Dim resultDataSet As DataSet = Nothing
        SyncLock _webConnectionSyncObject
            If queryVersion = 1 Then
                resultDataSet = _webConnection.ExecuteParameterizedDataTable(_username, _password, newWebQuery, UriEscapedCultureName)
            ElseIf queryVersion = 2 Then
                resultDataSet = _webConnection.ExecuteParameterizedDataTable2(_username, _password, DirectCast(newWebQuery, WebControlCenter.ParameterizedQuery2), UriEscapedCultureName)
            ElseIf queryVersion = 3 Then
                Dim result As ParameterizedQueryResult = _webConnection.ExecuteParameterizedDataTable3(_username, _password, DirectCast(newWebQuery, WebControlCenter.ParameterizedQuery3), UriEscapedCultureName)
                resultDataSet = result.DataSetResult
                DirectCast(query, IParameterizedQuery3).LastInsertedId = result.Query.LastInsertedId
            End If
        End SyncLock

        sw.Stop()
        LogSQL(query, sw.Elapsed)
        Return resultDataSet
    End Function

#End Region

#Region " Execute Scalar Query Async "

    ''' <summary>
    ''' Returns the scalar value as a string, exactly as the service sends it.
    ''' </summary>
    Public Overrides Async Function ExecuteScalarQueryAsync(query As IParameterizedQuery) As Task(Of String)
        Dim sw As New Stopwatch()
        sw.Start()

        Dim newWebQuery As WebControlCenter.ParameterizedQuery = Nothing
        Dim queryVersion As Integer = ConvertToNewestWebReferenceQuery(query, newWebQuery)

        Dim resultString As String = Nothing
        If queryVersion = 1 Then
            Dim tcs As New System.Threading.Tasks.TaskCompletionSource(Of String)
            SyncLock _webConnectionSyncObject
                _webConnection.ExecuteParameterizedScalarQueryAsync(_username, _password, newWebQuery, UriEscapedCultureName, tcs)
            End SyncLock
            resultString = Await tcs.Task
        ElseIf queryVersion = 2 Then
            Dim tcs As New System.Threading.Tasks.TaskCompletionSource(Of String)
            SyncLock _webConnectionSyncObject
                _webConnection.ExecuteParameterizedScalarQuery2Async(_username, _password, DirectCast(newWebQuery, WebControlCenter.ParameterizedQuery2), UriEscapedCultureName, tcs)
            End SyncLock
            resultString = Await tcs.Task
        ElseIf queryVersion = 3 Then
            Dim tcs As New System.Threading.Tasks.TaskCompletionSource(Of ParameterizedQueryResult)
            SyncLock _webConnectionSyncObject
                _webConnection.ExecuteParameterizedScalarQuery3Async(_username, _password, DirectCast(newWebQuery, WebControlCenter.ParameterizedQuery3), UriEscapedCultureName, tcs)
            End SyncLock
            Dim result As ParameterizedQueryResult = Await tcs.Task
            ' In version 3 the string comes from StringResult of the combined result.
            resultString = result.StringResult
            DirectCast(query, IParameterizedQuery3).LastInsertedId = result.Query.LastInsertedId
        End If

        sw.Stop()
        LogSQL(query, sw.Elapsed)
        Return resultString
    End Function

    ''' <summary>
    ''' Wraps the SQL text the same way as ExecuteQuery(String).
    ''' </summary>
    Public Overrides Function ExecuteScalarQuery(sql As String) As String
        Return Me.ExecuteScalarQuery(New EvvaLin.Interfaces.ParameterizedQuery() With {.Query = sql})
    End Function

    ''' <summary>
    ''' Blocking scalar variant that holds the shared lock until the service answers.
    ''' </summary>
    Public Overrides Function ExecuteScalarQuery(query As IParameterizedQuery) As String
        Dim sw As New Stopwatch()
        sw.Start()

        Dim newWebQuery As WebControlCenter.ParameterizedQuery = nothing
        Dim queryVersion As Integer = ConvertToNewestWebReferenceQuery(query, newWebQuery)

        Dim resultString As String = Nothing
        SyncLock _webConnectionSyncObject
            If queryVersion = 1 Then
                resultString = _webConnection.ExecuteParameterizedScalarQuery(_username, _password, newWebQuery, UriEscapedCultureName)
            ElseIf queryVersion = 2 Then
                resultString = _webConnection.ExecuteParameterizedScalarQuery2(_username, _password, DirectCast(newWebQuery, WebControlCenter.ParameterizedQuery2), UriEscapedCultureName)
            ElseIf queryVersion = 3 Then
                Dim result As ParameterizedQueryResult = _webConnection.ExecuteParameterizedScalarQuery3(_username, _password, DirectCast(newWebQuery, WebControlCenter.ParameterizedQuery3), UriEscapedCultureName)
                resultString = result.StringResult
                DirectCast(query, IParameterizedQuery3).LastInsertedId = result.Query.LastInsertedId
            End If
        End SyncLock

        sw.Stop()
        LogSQL(query, sw.Elapsed)
        Return resultString
    End Function

#End Region

#Region " Execute Query Helper "
    ''' <summary>
    ''' Returns 3, 2 or 1 and fills webQuery with the matching generated type, so callers can safely
    ''' downcast by the number. The query text is URL encoded with "+" turned into "%20". For
    ''' example, "SELECT a FROM t" becomes "SELECT%20a%20FROM%20t". A literal plus is already
    ''' encoded as %2b, so only spaces are affected.
    ''' </summary>
    Private Shared Function ConvertToNewestWebReferenceQuery(query As IParameterizedQuery, ByRef webQuery As WebControlCenter.ParameterizedQuery) As Integer
        Dim resultQueryVersion As Integer = 1

        ' Both interface tests run independently. An object implementing IParameterizedQuery3 is
        ' sent as version 3 even if it also implements IParameterizedQuery2.
        Dim query3 As IParameterizedQuery3 = If(TypeOf query Is IParameterizedQuery3, DirectCast(query, IParameterizedQuery3), Nothing)
        Dim query2 As IParameterizedQuery2 = If(TypeOf query Is IParameterizedQuery2, DirectCast(query, IParameterizedQuery2), Nothing)

        If query3 IsNot Nothing Then
            webQuery = New WebControlCenter.ParameterizedQuery3()
            resultQueryVersion = 3
        ElseIf query2 IsNot Nothing Then
            webQuery = New WebControlCenter.ParameterizedQuery2()
            resultQueryVersion = 2
        Else
            webQuery = New WebControlCenter.ParameterizedQuery()
        End If

        ' Spaces replaced for handling in the SQL Command Center
        webQuery.Query = HttpUtility.UrlEncode(query.Query).Replace("+", "%20")
        ' Each parameter is copied by name and data into the generated QueryParameter type. A
        ' query with no parameters gets an empty array.
        webQuery.ParameterArray = (From param In query.Parameters Select New WebControlCenter.QueryParameter() With {.Name = param.Name, .Data = param.Data}).ToArray()
        If resultQueryVersion >= 2 Then
            ' For version 3 too, Freshness is read through query2, the IParameterizedQuery2 view
            ' of the same object found by the second TypeOf test.
            DirectCast(webQuery, WebControlCenter.ParameterizedQuery2).Freshness = CType(query2.Freshness, WebControlCenter.FreshScale)
        End If
        If resultQueryVersion = 3 Then
            ' Only version 3 carries a per-query timeout to the service.
            DirectCast(webQuery, WebControlCenter.ParameterizedQuery3).Timeout = query3.Timeout
        End If

        Return resultQueryVersion
    End Function
#End Region

#Region " Misc "

    ''' <summary>
    ''' Returns one name: the database reported by the last successful login of the shared client.
    ''' </summary>
    Public Overrides Function GetDatabases() As IEnumerable(Of String)
        Return {_database}
    End Function

#End Region

#Region " Public Properties "
    ''' <summary>
    ''' Stores the value given to it. The constructor sets it only when it installs a new client.
    ''' </summary>
    Public Overrides Property ServerName() As String
        Get
            Return _serverName
        End Get
        Set
            _serverName = value
        End Set
    End Property

    ''' <summary>
    ''' Reported as available unconditionally for this connection type.
    ''' </summary>
    Public Overrides ReadOnly Property SSLAvailable As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Read again on each call, so every request carries the culture of the calling thread at that
    ''' moment, escaped for use in a URI.
    ''' </summary>
    Private ReadOnly Property UriEscapedCultureName As String
        Get
            Return Uri.EscapeDataString(System.Globalization.CultureInfo.CurrentCulture.Name)
        End Get
    End Property
#End Region

#Region " Dispose"

    ''' <summary>
    ''' The shared client is not released here. It outlives instances and is disposed only when a
    ''' constructor replaces it.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' Nothing custom to dispose.
    End Sub

#End Region
End Class
End Namespace
