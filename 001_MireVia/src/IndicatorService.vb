' Records how long UI activities take, from initiation through opening to load completion, and
' writes those timings to database tables in batches. Initialize reads the computer id on the
' calling thread, then queues InternalInit on the thread pool. InternalInit gathers version,
' render tier, user, session and network details, finds or creates the config and connection rows,
' seeds the activity id counter and starts a five-minute flush timer. Callers get ids from
' LogActivityStart or GetNextActivityId and stamp phases through LogEntry; a LoadComplete entry is
' flushed at once after initialization. The activity dictionary, id counter and override are only
' touched under _dataLock, and a ConfigId of 0 turns all logging off.
Imports EvvaLinCommon
Imports MireVia.SystemWrappers
Imports Microsoft.Win32
Imports System.Net
Imports System.Text
Imports System.Threading

Public Module IndicatorService

    ''' <summary>
    ''' Set by Initialize before InternalInit is queued; every query, the IP lookups and the socket
    ''' probe read these two fields.
    ''' </summary>
    Private _connectionFactory As IEvvaLinConnectionFactory
    Private _connectionSettings As IEvvaLinConnectionSettings

    ''' <summary>
    ''' Starts with ConfigId -1 from the IndicatorConfig constructor, which ConfigIsValid accepts,
    ''' so activities are buffered while InternalInit is still loading; only 0, set on failure,
    ''' stops logging.
    ''' </summary>
    Private _indicatorConfig As New IndicatorConfig()
    Private _indicatorConnection As New IndicatorConnection()

    ''' <summary>
    ''' Copied from GetConnectionId in InternalInit; GetLatestActivityId filters the stored activity
    ''' rows by this value.
    ''' </summary>
    Private _connectionID As Int32
    Private _dataLock As New Object()
    ''' <summary>
    ''' Keyed by activity id. Entries leave on flush, when a ComputerScreenReactivate entry
    ''' completes, or all at once when the count passes 500.
    ''' </summary>
    Private _activityDict As New Dictionary(Of Long, ActivityData)()
    ' Id 1 is kept for the Control Center load, so handed-out ids start at 2.
    Private _lastActivityId As Long = 1
    ''' <summary>
    ''' Created once in InternalInit after the counter is seeded, so the periodic sweep never runs
    ''' before the service is initialized.
    ''' </summary>
    Private _flushTimer As System.Timers.Timer

    ''' <summary>
    ''' Pattern with millisecond resolution; ActivityData.ToString uses the same pattern inline.
    ''' </summary>
    Public Const MYSQL_DATEFORMAT_MS_RES As String = "yyyy-MM-dd HH:mm:ss.fff"

    ''' <summary>
    ''' AsMilliseondsToDateTime returns DateTime.MaxValue at or above this count instead of calling
    ''' AddMilliseconds.
    ''' </summary>
    Private Const MAX_ALLOWED_MS As Long = 315537897599999L
    ''' <summary>
    ''' Timestamps are stored as milliseconds since this value; for example, DateTime.MinValue plus
    ''' 1.5 seconds becomes 1500.
    ''' </summary>
    Private EPOCH As DateTime = DateTime.MinValue

    ''' <summary>
    ''' Read by CompletePatchManagerLoad to close the Patch Manager activity it refers to.
    ''' </summary>
    Public Property PatchManagerActivityId As Long
    ''' <summary>
    ''' Holds at most one pending override; each OverrideNextActivity call replaces it, and a
    ''' matching LoadComplete entry after initialization clears it.
    ''' </summary>
    Private _activityOverride As ActivityOverride

    ''' <summary>
    ''' Each tracker is given one of the completion subs below as its callback.
    ''' </summary>
    Public PatchManagerCompletionTracker As CompletionTracker = New CompletionTracker(AddressOf CompletePatchManagerLoad)
    Public ControlCenterOpeningCompletionTracker As CompletionTracker = New CompletionTracker(AddressOf CompleteControlCenterLoad)

    ''' <summary>
    ''' Set inside the lock in InternalInit once the counter is seeded; until then LogEntry stores
    ''' LoadComplete times but does not flush them.
    ''' </summary>
    Private _serviceInitialized As Boolean = False

    Private Sub CompletePatchManagerLoad()
        ' Stamps LoadComplete on whatever id PatchManagerActivityId holds; if that id has no entry
        ' yet, LogEntry creates one.
        LogEntry(PatchManagerActivityId, Activities.PatchManagerLoad, ActivitySequence.LoadComplete, "")
    End Sub

    Private Sub CompleteControlCenterLoad()
        ' Uses the reserved id 1. If the service is not yet initialized, this only buffers the
        ' entry; passing 1 to Initialize below makes InternalInit flush it once the config and
        ' connection exist.
        LogEntry(1, Activities.ControlCenterLoad, ActivitySequence.LoadComplete, "")

        Dim windowsIdentityKey As IRegistryKeyWrap = Nothing
        Try
            ' Opens HKLM\Software writable and creates EvvaLin\Client if needed; if any step
            ' throws, the wrapper stays Nothing and is passed on to Initialize as is.
            windowsIdentityKey = New RegistryKeyWrap(Registry.LocalMachine.OpenSubKey("Software", True).CreateSubKey("EvvaLin").CreateSubKey("Client"))
        Catch ex As Exception
            PerformanceCounterLocalizationHelpers.Logger.[Error]("IndicatorService: Unable to create registry key: HLKM\Software\EvvaLin\Client " & ex.Message)
        End Try
        Initialize(windowsIdentityKey, New MireVia.EvvaLinConnection.EvvaLinConnectionFactory(), modMain.objConfig, 1)

    End Sub

    ''' <summary>
    ''' Initialize and setup the service. Pass in 1 for activitId to indicate that Control Center is loading and to flush the Control Center Load Activity
    ''' </summary>
    ''' <param name="identRegKeyWrap"></param>
    ''' <param name="connectionFactory"></param>
    ''' <param name="connectionSettings"></param>
    ''' <param name="activityId"></param>
    Public Sub Initialize(identRegKeyWrap As IRegistryKeyWrap, connectionFactory As IEvvaLinConnectionFactory, connectionSettings As IEvvaLinConnectionSettings, activityId As Long)
        ' Any exception here sets ConfigId to 0, which makes LogActivityStart, LogEntry and Flush
        ' return early from then on.
        Try
            _connectionFactory = connectionFactory
            _connectionSettings = connectionSettings

            'BEGIN LOADING NON-DB DATA
            _indicatorConfig.ComputerId = (New ComputerIdentifier(identRegKeyWrap)).Id
            'END LOADING NON-DB DATA

            'BEGIN LOADING DB DATA
            'Get database stuff asynchonously
            ThreadPool.QueueUserWorkItem(New WaitCallback(AddressOf InternalInit), activityId)
            'END LOADING DB DATA
        Catch ex As Exception
            _indicatorConfig.ConfigId = 0
            PerformanceCounterLocalizationHelpers.Logger.[Error]("Could not initialize IndicatorService: " & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a thread pool thread; state carries the activityId given to Initialize. Work is done
    ''' on local objects and only copied to the module fields once a config id exists.
    ''' </summary>
    Private Sub InternalInit(state As Object)
        Try
            Dim config As IndicatorConfig = New IndicatorConfig()
            ' Keep the computer id that Initialize read, since this config replaces _indicatorConfig.
            config.ComputerId = _indicatorConfig.ComputerId
            Dim connection As IndicatorConnection = New IndicatorConnection()

            'BEGIN LOADING NON-DB DATA
            'Grab local data synchronously
            Dim version As Version = System.Reflection.Assembly.GetExecutingAssembly().GetName().Version
            ' Only major and minor numbers are kept, so builds differing in build or revision
            ' share one config row.
            config.ControlCenterVersion = $"{version.Major}.{version.Minor}"

            ' WPF keeps the rendering tier in the high word of Tier, so shifting by 16 gives the
            ' tier itself; for example, 131072 becomes 2.
            config.WPFRenderScore = (System.Windows.Media.RenderCapability.Tier >> 16)

            config.UserId = modMain.g_Permissions.User.UserID

            ' A fresh GUID per run, so each start normally gets its own connection row.
            connection.SessionIdentifier = Guid.NewGuid().ToString()
            connection.LocalIP = GetLocalInterfaceAddress()
            connection.ExternalIP = GetPublicIpAddress()
            ' Stored later as whole seconds by ToSeconds; an offset of minus five hours becomes
            ' -18000.
            connection.TZOffset = TimeZone.CurrentTimeZone.GetUtcOffset(DateTime.Now)
            'END LOADING NON-DB DATA

            'BEGIN LOADING DB DATA
            'Get database stuff asynchonously

            config.ConfigId = GetConfigId(config.ComputerId, config.WPFRenderScore, config.ControlCenterVersion, config.UserId)

            ' Throwing sends control to the catch below, which sets ConfigId to 0 on the module
            ' config and so disables logging.
            If config.ConfigId = 0 Then
                Throw New Exception("Indicator Service could not find or create a configId")
            End If

            ' GetConnectionId reads the new config and connection from the module fields.
            _indicatorConfig = config
            _indicatorConnection = connection
            ' GetLatestActivityId filters on _connectionID, so this assignment has to come before
            ' that call.
            _connectionID = GetConnectionId()
            _indicatorConnection.ConnectionId = _connectionID
            ' The first id handed out is the stored maximum plus 2, because this adds 1 and every
            ' use increments before returning. Ids already handed out before this point are not
            ' handed out again.
            Dim latestActivityId As Long = GetLatestActivityId()
            'END LOADING DB DATA

            'BEGIN LOADING GLOBAL VALUES FROM NON-DB AND DB SOURCES
            SyncLock _dataLock
                ' Example: a stored maximum of 41 gives 42 here; if callers have already pushed
                ' the counter to 50, the counter stays 50 and the next id is 51.
                _lastActivityId = Math.Max(_lastActivityId, latestActivityId)
                _serviceInitialized = True

                ' Flush takes _dataLock again on this same thread; SyncLock is reentrant, so the
                ' nested lock does not block.
                If CInt(state) = 1 Then Call Flush(1)

                _flushTimer = New System.Timers.Timer(300000)
                _flushTimer.AutoReset = True
                ' 5-minute interval
                AddHandler _flushTimer.Elapsed, Sub(a, b) Flush(-1)
                _flushTimer.Start()
            End SyncLock
            'END LOADING GLOBAL VALUES FROM NON-DB AND DB SOURCES
        Catch ex As Exception
            _indicatorConfig.ConfigId = 0
            PerformanceCounterLocalizationHelpers.Logger.[Error]("Could not initialize IndicatorService: " & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' A non-numeric or missing result, or -9999, is treated as no matching row, and a new row is
    ''' created.
    ''' </summary>
    Private Function GetConfigId(computerIdentifier As String, wpfRenderScore As Int32, controlCenterVersion As String, userId As Int32) As Int32
        Dim configId As Int32 = 0

        ' Text values go through EscapeSql; the two integers are formatted straight into the
        ' statement.
        Dim configIdStr As String = ExecuteScalar($"SELECT `ConfigID` FROM `ind_config` WHERE `ComputerIdentifier` = '{EscapeSql(computerIdentifier)}' AND `WPFRenderScore` = '{wpfRenderScore}' AND `ControlCenterVersion` = '{EscapeSql(controlCenterVersion)}' AND `UserID` = '{userId}';")

        If Not Int32.TryParse(configIdStr, configId) OrElse configId = -9999 Then
            configId = CreateConfig(computerIdentifier, wpfRenderScore, controlCenterVersion, userId)
        End If

        Return configId
    End Function

    ''' <summary>
    ''' The insert and LAST_INSERT_ID run in one batch on one connection, so the id returned belongs
    ''' to this insert. A non-numeric result throws, which InternalInit catches.
    ''' </summary>
    Private Function CreateConfig(computerIdentifier As String, wpfRenderScore As Int32, controlCenterVersion As String, userId As Int32) As Int32
        Dim configId As Int32 = 0

        Dim configIdStr As String = ExecuteScalar($"INSERT INTO `ind_config` (`ComputerIdentifier`, `WPFRenderScore`, `ControlCenterVersion`, `UserID`) VALUES('{EscapeSql(computerIdentifier)}', '{wpfRenderScore}', '{EscapeSql(controlCenterVersion)}', '{userId}'); SELECT LAST_INSERT_ID();")

        If Not Int32.TryParse(configIdStr, configId) Then
            configId = 0
            Throw New Exception("Indicator Service could not find or create a configId")
        End If

        Return configId
    End Function

    ''' <summary>
    ''' Matches on every connection column, including the new session GUID, so a row is found only
    ''' if this session was already recorded.
    ''' </summary>
    Private Function GetConnectionId() As Int32
        Dim connectionId As Int32 = -1

        'first check to see if the record exists
        Dim connectionIdStr As String = ExecuteScalar($"SELECT `ConnectionID` FROM `ind_connection` WHERE `ConfigID` = '{_indicatorConfig.ConfigId}' AND `SessionIdentifier` = '{EscapeSql(_indicatorConnection.SessionIdentifier)}' AND `LocalIP` = '{EscapeSql(_indicatorConnection.LocalIP)}' AND `ExternalIP` = '{EscapeSql(_indicatorConnection.ExternalIP)}' AND `TZOffset` = '{ToSeconds(_indicatorConnection.TZOffset)}';")

        'if not, insert it
        If connectionIdStr Is Nothing Then
            ' Returns 0 when the inserted id cannot be parsed; an existing id found by the select
            ' is converted with CInt, which throws on non-numeric text and lands in InternalInit's
            ' catch.
            connectionIdStr = ExecuteScalar($"INSERT INTO `ind_connection` (`ConfigID`, `SessionIdentifier`, `LocalIP`, `ExternalIP`, `TZOffset`) VALUES('{_indicatorConfig.ConfigId}', '{EscapeSql(_indicatorConnection.SessionIdentifier)}', '{EscapeSql(_indicatorConnection.LocalIP)}', '{EscapeSql(_indicatorConnection.ExternalIP)}', '{ToSeconds(_indicatorConnection.TZOffset)}');  SELECT LAST_INSERT_ID();")
            If Not Int32.TryParse(connectionIdStr, connectionId) Then
                connectionId = 0
            End If
        Else
            connectionId = CInt(connectionIdStr)
        End If

        Return connectionId
    End Function

    ''' <summary>
    ''' Maps the stored maximum to the counter seed: -9999 or unparsable gives 1, a value n of 0 or
    ''' more gives n + 1, and any other negative value is returned unchanged.
    ''' </summary>
    Private Function GetLatestActivityId() As Int32
        Dim latestId As Int32 = 0

        If Int32.TryParse(ExecuteScalar($"SELECT MAX(`ActivityId`) FROM `ind_data` WHERE `ConnectionId` = {_connectionID}"), latestId) Then
            If latestId = -9999 Then
                latestId = 1
            ElseIf latestId >= 0 Then
                latestId += 1
            End If
        Else
            latestId = 1
        End If
        Return latestId
    End Function

    Private ReadOnly Property ConfigIsValid() As Boolean
        Get
            ' Only 0 counts as invalid; the constructor default of -1 passes.
            Return _indicatorConfig.ConfigId <> 0
        End Get
    End Property

    ''' <summary>
    ''' The override applies to the next LogActivityStart, or the next LogEntry that creates an
    ''' entry, whose activity and tag both match. It is not removed on start, only on a matching
    ''' LoadComplete after initialization.
    ''' </summary>
    Public Sub OverrideNextActivity(from As Activities, [to] As Activities, tag As String)
        Try
            SyncLock _dataLock
                _activityOverride = New ActivityOverride() With {
                    .FromActivity = from,
                    .ToActivity = [to],
                    .Tag = tag
                }
            End SyncLock
        Catch ex As Exception
            PerformanceCounterLocalizationHelpers.Logger.[Error](String.Format("Could not override activity {0} to {1} with tag {2}", from, [to], tag))
        End Try
    End Sub


    ''' <summary>
    ''' Returns the new id, or 0 when the config is invalid or an exception is caught, since the
    ''' function then ends without a Return. The time is taken before waiting on the lock.
    ''' </summary>
    Public Function LogActivityStart(what As Activities, Optional tag As String = "") As Long
        Try

            Dim now As DateTime = System.DateTime.UtcNow

            If Not ConfigIsValid Then
                Return 0
            End If

            SyncLock _dataLock
                _lastActivityId += 1
                Dim ad As ActivityData = Nothing

                'Override the activity if indicated to do so
                If _activityOverride Is Nothing Then
                    ' This branch and the non-matching branch below build identical data; only a
                    ' matching override changes What.
                    ad = New ActivityData() With {
                        .ActivityId = _lastActivityId,
                        .What = what,
                        .Tag = tag
                        }
                ElseIf _activityOverride.Matches(what, tag) Then
                    ad = New ActivityData() With {
                        .ActivityId = _lastActivityId,
                        .What = _activityOverride.ToActivity,
                        .Tag = tag
                    }
                Else
                    ad = New ActivityData() With {
                        .ActivityId = _lastActivityId,
                        .What = what,
                        .Tag = tag
                    }
                End If

                ad.Times(CInt(ActivitySequence.Initiated)) = now
                ' Add throws if this id already has an entry; the catch logs it and 0 is returned,
                ' though the counter has already moved on.
                _activityDict.Add(_lastActivityId, ad)

                Return _lastActivityId
            End SyncLock

        Catch ex As Exception
            PerformanceCounterLocalizationHelpers.Logger.Error("Activity {0} start logging failed (tag: {1}): {2}", what.ToString(), If(tag, "NULL"), ex.ToString())

        End Try
    End Function

    ''' <summary>
    ''' Unknown ids get a new entry, so ids from GetNextActivityId or the reserved id 1 work without
    ''' LogActivityStart. Logging the same phase twice overwrites the earlier time.
    ''' </summary>
    Public Sub LogEntry(activityId As Long, what As Activities, sequence As ActivitySequence, Optional tag As String = "")
        Try
            If Not ConfigIsValid Then
                Return
            End If

            Dim now As DateTime = System.DateTime.UtcNow

            SyncLock _dataLock
                Dim ad As ActivityData = Nothing

                _activityDict.TryGetValue(activityId, ad)

                If ad Is Nothing Then
                    If _activityOverride IsNot Nothing AndAlso _activityOverride.Matches(what, tag) Then
                        ad = New ActivityData() With {
                            .ActivityId = activityId,
                            .What = _activityOverride.ToActivity,
                            .Tag = tag
                        }
                    Else
                        ad = New ActivityData() With {
                            .ActivityId = activityId,
                            .What = what,
                            .Tag = tag
                        }
                    End If

                    _activityDict.Add(activityId, ad)
                End If

                ' The enum value is the array index, so Initiated, Open and LoadComplete map to
                ' slots 0, 1 and 2.
                ad.Times(CInt(sequence)) = now

                If _serviceInitialized AndAlso sequence = ActivitySequence.LoadComplete Then
                    ' Checks the stored What, which may already be the override's target activity;
                    ' reactivation entries are dropped and never written.
                    If _activityDict(activityId).What = Activities.ComputerScreenReactivate Then
                        _activityDict.Remove(activityId)
                    Else
                        Flush(activityId)
                    End If

                    'Clear Activity Overrides if necessary    
                    If _activityOverride IsNot Nothing AndAlso _activityOverride.Matches(what, tag) Then
                        _activityOverride = Nothing
                    End If
                End If

                'some error has caused the service not to flush correctly, and we're accumulating too much data
                'best to purge some data
                If _activityDict.Count > 500 Then
                    _activityDict.Clear()
                    PerformanceCounterLocalizationHelpers.Logger.[Error]("Indicator Service data cleared; probably due to missed flushes.  Is there a UI exception preventing a screen from loading properly?")
                End If

            End SyncLock

        Catch ex As Exception
            PerformanceCounterLocalizationHelpers.Logger.[Error]("Indicator Service LogEntry failed: " & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Log all activities older than 5 minutes for a activityId of -1.  Otherwise, if an activityId other than -1 is passed in, only log that single activity
    ''' </summary>
    ''' <param name="activityId">Pass -1 to log activities older than 5 minutes.  Otherwise, specify the singular activity</param>
    Public Sub Flush(activityId As Long)
        Try

            If Not ConfigIsValid Then Return

            Dim sb As New StringBuilder()
            ' The config id, connection id and session id are formatted into the text now, outside
            ' the lock.
            sb.AppendFormat("SET @ind_configId = {0}; SET @ind_connId = {1}; SET @ind_sessId = '{2}';", _indicatorConfig.ConfigId, _indicatorConnection.ConnectionId, EscapeSql(_indicatorConnection.SessionIdentifier))

            Dim ad As ActivityData = Nothing
            Dim activityCount As Int32 = 0

            SyncLock _dataLock
                If activityId = -1 Then
                    Dim keysToRemove = New List(Of Long)

                    Dim now As DateTime = DateTime.UtcNow
                    Dim validInterval As TimeSpan = TimeSpan.FromMinutes(5)

                    'Check data for any Activity with times older than interval of 5 minutes
                    For Each key As Long In _activityDict.Keys
                        ' Any set slot counts. An activity initiated at 10:00 and never completed
                        ' is flushed by a tick at 10:06, with NULL for Open and LoadComplete.
                        If _activityDict(key).Times.Any(Function(t) t.HasValue AndAlso now.Subtract(t.Value) > validInterval) Then
                            AppendFlushData(sb, _activityDict(key), _indicatorConfig, _indicatorConnection)
                            activityCount += 1
                            keysToRemove.Add(key)
                        End If
                    Next

                    ' Removal waits until after the loop, because changing the dictionary while
                    ' enumerating its Keys throws.
                    keysToRemove.ForEach(Sub(k) _activityDict.Remove(k))
                Else
                    _activityDict.TryGetValue(activityId, ad)

                    ' An unknown id appends nothing, so activityCount stays 0 and no query is
                    ' sent.
                    If ad IsNot Nothing Then
                        activityCount += 1
                        AppendFlushData(sb, ad, _indicatorConfig, _indicatorConnection)
                        _activityDict.Remove(activityId)
                    End If
                End If

            End SyncLock

            If activityCount > 0 Then
                sb.AppendFormat("SELECT @ind_configId, @ind_connId, @ind_sessId;")
                ' Runs on a pool thread with its own connection, so callers holding the lock are
                ' not blocked by the database.
                ThreadPool.QueueUserWorkItem(Sub(x)
                                                 Try
                                                     Using con = _connectionFactory.CreateConnection(_connectionSettings)
                                                         Using ds As DataSet = con.ExecuteQuery(sb.ToString())
                                                             ' The returned variable values are copied back under
                                                             ' the lock, because other threads read these fields;
                                                             ' the ids used by later flushes are whatever the
                                                             ' batch leaves in them.
                                                             SyncLock _dataLock
                                                                 If ds.ContainsData() Then
                                                                     _indicatorConfig.ConfigId = CInt(ds.Tables(0).Rows(0)(0).ToString())
                                                                     _indicatorConnection.ConnectionId = CInt(ds.Tables(0).Rows(0)(1).ToString())
                                                                     _indicatorConnection.SessionIdentifier = ds.Tables(0).Rows(0)(2).ToString()
                                                                 End If
                                                             End SyncLock
                                                         End Using
                                                     End Using
                                                 Catch ex As Exception
                                                     PerformanceCounterLocalizationHelpers.Logger.[Error]($"Error flushing indicator data: {ex.Message}")
                                                 End Try
                                             End Sub)
            End If

        Catch ex As Exception
            PerformanceCounterLocalizationHelpers.Logger.[Error]("IndicatorService Flush failed: {0}", ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Positions 0 to 12 must follow the stored procedure's parameter order. Unset times become the
    ''' literal NULL, set times become milliseconds since EPOCH, and a Nothing tag becomes an empty
    ''' quoted string.
    ''' </summary>
    Private Sub AppendFlushData(sb As StringBuilder, data As ActivityData, config As IndicatorConfig, connection As IndicatorConnection)
        sb.AppendFormat("CALL sp_insert_ind_data(@ind_configId, '{0}', {1}, '{2}', {3}, @ind_connId, @ind_sessId, '{4}', '{5}', '{6}', {7}, {8}, {9}, {10}, {11}, '{12}'); ",
                        EscapeSql(config.ComputerId),
                        config.WPFRenderScore,
                        EscapeSql(config.ControlCenterVersion),
                        config.UserId,
                        EscapeSql(connection.LocalIP),
                        EscapeSql(connection.ExternalIP),
                        ToSeconds(connection.TZOffset),
                        data.ActivityId,
                        CInt(data.What),
                        If(data.Times(CInt(ActivitySequence.Initiated)).HasValue, ToTotalMilliseconds(data.Times(CInt(ActivitySequence.Initiated)).Value).ToString(), "NULL"),
                        If(data.Times(CInt(ActivitySequence.Open)).HasValue, ToTotalMilliseconds(data.Times(CInt(ActivitySequence.Open)).Value).ToString(), "NULL"),
                        If(data.Times(CInt(ActivitySequence.LoadComplete)).HasValue, ToTotalMilliseconds(data.Times(CInt(ActivitySequence.LoadComplete)).Value).ToString(), "NULL"),
                        If(EscapeSql(data.Tag), ""))
    End Sub

    ''' <summary>
    ''' Reserves an id without creating an entry or checking ConfigIsValid; LogEntry creates the
    ''' entry when the id is first used.
    ''' </summary>
    Public Function GetNextActivityId() As Long
        Dim activityId As Long = 0

        SyncLock _dataLock
            _lastActivityId += 1
            activityId = _lastActivityId
        End SyncLock

        Return activityId
    End Function

    Private Function GetPublicIpAddress() As String
        Try
            Using client As New System.Net.WebClient()
                Dim serverUri As String = ""
                If Not _connectionSettings.ServerName.StartsWith("http") Then
                    If _connectionSettings.Encrypt Then
                        serverUri = $"https://{_connectionSettings.ServerName}"
                    Else
                        serverUri = $"http://{_connectionSettings.ServerName}"
                    End If
                Else
                    serverUri = _connectionSettings.ServerName
                End If

                client.DownloadData($"{serverUri}/EvvaLin/MyIP.aspx")
                ' If the response has no ROUTER header, the indexer gives Nothing, and that is
                ' what is returned.
                Return client.ResponseHeaders("ROUTER")
            End Using
        Catch ex As Exception
            PerformanceCounterLocalizationHelpers.Logger.[Error]("Cannot get external IP address of client " & ex.ToString())
            Return "0.0.0.0"
        End Try
    End Function

    Private Function GetLocalInterfaceAddress() As String
        Dim serverIP As String = ""
        Try

            ' The "http" check below skips any name with a scheme, so only these two prefixes are
            ' removed before the DNS lookup.
            If _connectionSettings.ServerName.StartsWith("http://") Then
                serverIP = _connectionSettings.ServerName.Substring("http://".Length)
            End If

            If _connectionSettings.ServerName.StartsWith("https://") Then
                serverIP = _connectionSettings.ServerName.Substring("https://".Length)
            End If

            If Not _connectionSettings.ServerName.StartsWith("http") Then
                serverIP = _connectionSettings.ServerName
            End If

            ' Every IPv4 address is tried before any IPv6 address, and the first one a connection
            ' succeeds to decides the result.
            Dim hostEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(serverIP)

            If hostEntry.AddressList.Length > 0 Then
                For i As Int32 = 0 To hostEntry.AddressList.Length - 1
                    If hostEntry.AddressList(i).AddressFamily = Sockets.AddressFamily.InterNetwork Then
                        Try
                            Return VerifyIP(hostEntry.AddressList(i))
                        Catch ex As Exception
                            'try the next address in the list
                        End Try
                    End If
                Next

                For j As Int32 = 0 To hostEntry.AddressList.Length - 1
                    If hostEntry.AddressList(j).AddressFamily = Sockets.AddressFamily.InterNetworkV6 Then
                        Try
                            Return VerifyIP(hostEntry.AddressList(j))
                        Catch ex As Exception
                            'try the next address in the list
                        End Try
                    End If
                Next
            End If
        Catch ex As Exception
            PerformanceCounterLocalizationHelpers.Logger.[Error]("Cannot get address of local interface used to connect to server " & ex.Message)
            Return "0.0.0.0"
        End Try

        ' Reached when DNS returns no addresses or every connection attempt fails.
        Return "0.0.0.0"
    End Function

    ''' <summary>
    ''' Opens a real TCP connection to the server port so the operating system picks the local
    ''' interface; LocalEndPoint then shows which address that interface has. Failures throw back to
    ''' the caller's loop.
    ''' </summary>
    Private Function VerifyIP(ip As System.Net.IPAddress) As String
        Using s As New Sockets.Socket(ip.AddressFamily, Sockets.SocketType.Stream, Sockets.ProtocolType.IP)
            s.Connect(ip, _connectionSettings.Port)
            Return CType(s.LocalEndPoint, IPEndPoint).Address.ToString()
        End Using
    End Function

    ''' <summary>
    ''' Each call opens its own connection and disposes it at the end of the Using.
    ''' </summary>
    Private Function ExecuteScalar(query As String) As String
        Using con = _connectionFactory.CreateConnection(_connectionSettings)
            Return con.ExecuteScalarQuery(query)
        End Using
    End Function

    ''' <summary>
    ''' Backslashes are doubled first, then single quotes, so a'b\c becomes a''b\\c. Nothing is
    ''' passed through as Nothing.
    ''' </summary>
    Private Function EscapeSql(value As String) As String
        If value Is Nothing Then
            Return Nothing
        End If
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function

    ''' <summary>
    ''' DateTime subtraction ignores Kind, so UTC times from UtcNow convert directly. CLng rounds
    ''' the fractional milliseconds to the nearest whole number.
    ''' </summary>
    Public Function ToTotalMilliseconds(time As DateTime) As Long
        Dim span As TimeSpan = time - EPOCH
        Return CLng(span.TotalMilliseconds)
    End Function

    ''' <summary>
    ''' CLng rounds to the nearest whole second, sending a halfway value to the even neighbor.
    ''' </summary>
    Public Function ToSeconds(span As TimeSpan) As Long
        Return CLng(span.TotalSeconds)
    End Function

    ''' <summary>
    ''' Inverse of ToTotalMilliseconds with clamping: negatives give MinValue, and counts from
    ''' MAX_ALLOWED_MS up give MaxValue; 1500 gives 00:00:01.500 on the first day.
    ''' </summary>
    Public Function AsMilliseondsToDateTime(totalMs As Long) As DateTime

        If totalMs < 0 Then
            Return DateTime.MinValue
        End If

        If totalMs >= MAX_ALLOWED_MS Then
            Return DateTime.MaxValue
        End If

        Return EPOCH.AddMilliseconds(totalMs)
    End Function

    ''' <summary>
    ''' Written to the database as integers through CInt(data.What), so renumbering a member changes
    ''' what already stored rows mean.
    ''' </summary>
    Public Enum Activities
        ControlCenterLoad = 0
        ComputerScreenLoad = 1
        ComputerScreenContextSwitch = 2
        ComputerScreenPopOut = 3
        ComputerScreenOpenIntoCurrentWindow = 4
        LegacyComputerScreenLoad = 5
        PatchManagerLoad = 6
        TileMaximize = 7
        ComputerScreenReactivate = 8
    End Enum

    ''' <summary>
    ''' Values double as indexes into ActivityData.Times.
    ''' </summary>
    Public Enum ActivitySequence
        Initiated = 0
        Open = 1
        LoadComplete = 2
    End Enum

    Public Class ActivityData
        Public Property ActivityId As Long
        Public Property What As Activities
        Public Property Times As DateTime?()
        Public Property Tag As String

        Public Sub New()
            ' An upper bound of 2 gives three slots, one per ActivitySequence value, all starting
            ' as Nothing.
            Times = New DateTime?(2) {}
        End Sub

        Public Overrides Function ToString() As String
            ' Unset slots print as DateTime.MinValue because of GetValueOrDefault.
            Return String.Format("Activity Id:{0}; What:{1}; Start:{2:yyyy-MM-dd HH:mm:ss.fff}, Mid:{3:yyyy-MM-dd HH:mm:ss.fff}, End:{4:yyyy-MM-dd HH:mm:ss.fff}, Tag:{5}",
                                 ActivityId, What, Times(0).GetValueOrDefault(), Times(1).GetValueOrDefault(), Times(2).GetValueOrDefault(), If(Tag, "NULL"))
        End Function
    End Class

    Public Class IndicatorConfig
        Public Property ConfigId As Int32
        Public Property ComputerId As String
        Public Property WPFRenderScore As Int32
        Public Property ControlCenterVersion As String
        Public Property UserId As Int32

        Public Sub New()
            ' -1 means not loaded yet, but ConfigIsValid still treats it as valid.
            ConfigId = -1
        End Sub
    End Class

    ''' <summary>
    ''' Built fresh in InternalInit per session; its IPs, session id and offset are sent with every
    ''' flushed record.
    ''' </summary>
    Public Class IndicatorConnection
        Public Property ConnectionId As Int32
        Public Property ConfigId As Int32
        Public Property SessionIdentifier As String
        Public Property LocalIP As String
        Public Property ExternalIP As String
        Public Property TZOffset As TimeSpan

    End Class

    Public Class ActivityOverride
        Public Property FromActivity As Activities
        Public Property ToActivity As Activities
        Public Property Tag As String

        Public Function Matches(from As Activities, activityTag As String) As Boolean
            ' VB string equality treats Nothing and "" as equal, so an override with no tag
            ' matches calls that pass an empty tag.
            Return from = Me.FromActivity AndAlso activityTag = Me.Tag
        End Function
    End Class

End Module
