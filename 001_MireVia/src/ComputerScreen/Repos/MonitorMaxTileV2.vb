' Loads the monitors (checks) configured for one computer from the database and turns each row
' into a display-ready monitor model. A helper repository resolves IP port and protocol pairs to
' service names. MonitorMaxTileRepo.GetMonitors runs one large joined query and parses each row.
' From check action codes and history columns it derives a target label, a group label, a state
' and timing values, then builds a Models.Monitor. For check actions 2 and 3 it asks
' IpServicesRepo, which reads the whole ipservices table on the first lookup and keeps it in a
' lazily built dictionary for the life of that repo instance. Both classes open a connection per
' query through the injected factory, log a DatabaseAccessException instead of throwing it, and
' return whatever they collected before the failure.
Imports EvvaLin.Interfaces

Namespace ComputerScreen.Repos

    ''' <summary>
    ''' Read-only lookup of IP services keyed by (port, protocol). Construction does no database
    ''' work; the table is queried once, on the first GetIpService call, and the result is never
    ''' refreshed for this instance.
    ''' </summary>
    Public Class IpServicesRepo
        Implements Interfaces.Repos.IIpServiceRepo

        ''' <summary>
        ''' Takes whatever g_Logger references when the instance is created, so a later reassignment
        ''' of g_Logger does not reach this repo.
        ''' </summary>
        Private _logger As ILogger = g_Logger
        Private _connectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory
        Private _connectionSettings As EvvaLinCommon.IEvvaLinConnectionSettings
        ''' <summary>
        ''' Holds the whole ipservices table. ExecutionAndPublication lets only one thread run
        ''' GetIpServices when several threads race on the first lookup, and all of them see the
        ''' same dictionary. Because GetIpServices catches DatabaseAccessException itself, a
        ''' database failure caches an empty or partial dictionary for the life of this instance
        ''' rather than retrying.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _cachedIpServices As Lazy(Of Dictionary(Of Tuple(Of Int32, Int32), Interfaces.Models.IIpService)) = New Lazy(Of Dictionary(Of Tuple(Of Int32, Int32), Interfaces.Models.IIpService))(Function()
                                                                                                                                                                                                   ' Runs on the first access to .Value, which is the
                                                                                                                                                                                                   ' first GetIpService call, not construction.
                                                                                                                                                                                                   Return GetIpServices()
                                                                                                                                                                                               End Function,
                                                                                                                                                                                               Threading.LazyThreadSafetyMode.ExecutionAndPublication)

        ''' <summary>
        ''' Both dependencies are required; they are only stored here and first used when the cache
        ''' is built.
        ''' </summary>
        Public Sub New(connectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory, connectionSettings As EvvaLinCommon.IEvvaLinConnectionSettings)
            If connectionFactory Is Nothing Then Throw New ArgumentNullException(NameOf(connectionFactory), $"{NameOf(connectionFactory)} cannot be null")
            If connectionSettings Is Nothing Then Throw New ArgumentNullException(NameOf(connectionSettings), $"{NameOf(connectionSettings)} cannot be null")

            _connectionFactory = connectionFactory
            _connectionSettings = connectionSettings
        End Sub

        ''' <summary>
        ''' Returns the cached service for the pair, or Nothing when the table had no such row or
        ''' the load failed. The first call triggers the one-time table load.
        ''' </summary>
        Public Function GetIpService(port As Integer, protocol As Integer) As Interfaces.Models.IIpService Implements Interfaces.Repos.IIpServiceRepo.GetIpService
            ' Tuple compares by component values, so a freshly built key finds an entry added with
            ' a different Tuple instance holding the same port and protocol.
            Dim service = New Tuple(Of Int32, Int32)(port, protocol)
            If _cachedIpServices.Value.ContainsKey(service) Then
                Return _cachedIpServices.Value(service)
            Else
                Return Nothing
            End If
        End Function

        ''' <summary>
        ''' Builds the cache from every row of ipservices, keyed by (Port, Protocol) as read back
        ''' from the created model. A DatabaseAccessException is logged and ends the load, so the
        ''' dictionary returned holds only the rows added before the failure.
        ''' </summary>
        Private Function GetIpServices() As Dictionary(Of Tuple(Of Int32, Int32), Interfaces.Models.IIpService)
            Dim Services As New Dictionary(Of Tuple(Of Int32, Int32), Interfaces.Models.IIpService)
            Dim query As String = "SELECT port, protocol, name, description FROM ipservices;"

            Try
                Using connection = _connectionFactory.CreateConnection(_connectionSettings)
                    ' No parameters are passed, so CreateParameterizedQuery supplies an empty
                    ' list.
                    Using resultSet As System.Data.DataSet = connection.ExecuteQuery(CreateParameterizedQuery(query))
                        ' A Nothing result or a DataSet with no tables yields an empty dictionary,
                        ' which then becomes the cached value.
                        If resultSet IsNot Nothing AndAlso resultSet.Tables.Count > 0 Then
                            Dim dt As System.Data.DataTable = resultSet.Tables(0)

                            Const columnName As String = "name"
                            Const Columndescription As String = "description"
                            Const columnPort As String = "port"
                            Const columnProtocol As String = "protocol"
                            ' Column positions are looked up once by name. A missing column makes
                            ' Columns(name) return Nothing, so .Ordinal throws before any row is
                            ' read, and that exception is not the caught type.
                            Dim portOrdinal As Integer = dt.Columns(columnPort).Ordinal
                            Dim protocolOrdinal As Integer = dt.Columns(columnProtocol).Ordinal
                            Dim nameOrdinal As Integer = dt.Columns(columnName).Ordinal
                            Dim DescriptionOrdinal As Integer = dt.Columns(Columndescription).Ordinal

                            For Each dr As System.Data.DataRow In dt.Rows
                                ' Rows are skipped unless both key columns hold a boxed Int32. A
                                ' DBNull, or a value of another numeric type such as Int64, fails
                                ' TypeOf ... Is Integer and drops the row silently.
                                If TypeOf dr(portOrdinal) Is Integer AndAlso TypeOf dr(protocolOrdinal) Is Integer Then
                                    ' TryCast turns DBNull or any non-string name or description
                                    ' into Nothing instead of throwing.
                                    Dim ipServiceItem As Interfaces.Models.IIpService = New Models.IpService(DirectCast(dr(portOrdinal), Integer),
                                                                     DirectCast(dr(protocolOrdinal), Integer),
                                                                     TryCast(dr(nameOrdinal), String),
                                                                     TryCast(dr(DescriptionOrdinal), String))
                                    ' Dictionary.Add throws ArgumentException on a repeated (port,
                                    ' protocol) pair. That is not a DatabaseAccessException, so it
                                    ' escapes GetIpServices, and Lazy in ExecutionAndPublication
                                    ' mode caches the exception and rethrows it on every later
                                    ' lookup.
                                    Services.Add(New Tuple(Of Integer, Integer)(ipServiceItem.Port, ipServiceItem.Protocol), ipServiceItem)
                                End If
                            Next
                        End If
                    End Using
                End Using
            Catch ex As DatabaseAccessException
                ' Swallows the failure after logging, so callers see missing services (Nothing
                ' from GetIpService) rather than an error.
                LogException(ex, $"Error getting IpServices")
            End Try

            Return Services
        End Function

        ''' <summary>
        ''' Writes one error entry: the caller's message, then the message of ex and of each nested
        ''' InnerException in order, outermost first, then the stack trace of the outer exception
        ''' only.
        ''' </summary>
        Private Sub LogException(ex As Exception, message As String)
            Dim sb As New Text.StringBuilder
            sb.AppendLine(message)
            sb.AppendLine(ex.Message)
            Dim iex As Exception = ex.InnerException
            While iex IsNot Nothing
                sb.AppendLine(iex.Message)
                iex = iex.InnerException
            End While

            sb.AppendLine(ex.StackTrace.ToString())
            _logger.Error(sb.ToString())
        End Sub

        ''' <summary>
        ''' Always returns a query whose Parameters is a non-Nothing list; an omitted or Nothing
        ''' argument becomes an empty List.
        ''' </summary>
        Private Function CreateParameterizedQuery(query As String, Optional parameters As IList(Of IQueryParameter) = Nothing) As ParameterizedQuery
            Dim qParams As IList(Of IQueryParameter) = New List(Of IQueryParameter)()

            If parameters IsNot Nothing Then qParams = parameters

            Return New ParameterizedQuery() With {.Query = query, .Parameters = qParams}
        End Function


    End Class

    ''' <summary>
    ''' Builds the monitor list for a computer's tile. It combines one SQL query with fixed code
    ''' tables, plugin monitor names, the IP service lookup and alert templates fetched through the
    ''' alert template factory.
    ''' </summary>
    Public Class MonitorMaxTileRepo
        Implements Interfaces.Repos.IMonitorMaxTileRepo

        ''' <summary>
        ''' IP protocol numbers used as the protocol half of IpServicesRepo keys. The same values
        ''' are also compared against serviceID and resultComparor in GetMonitors.
        ''' </summary>
        Private Const TCP_PROTOCOL As Int32 = 6
        Private Const UDP_PROTOCOL As Int32 = 17


        Private _connectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory
        Private _connectionSettings As EvvaLinCommon.IEvvaLinConnectionSettings
        Private _ipServicesRepo As Interfaces.Repos.IIpServiceRepo
        Private _alertTemplateFactory As EvvaLinCommon.IAlertTemplateFactory
        Private _logger As ILogger

        ' System Check Action to Host Mappings
        ' We cache these mappings because they are only changed when the MireVia is updated.
        Private Shared _systemCheckActionToHost As New Dictionary(Of Int32, String) From {
            {3, "Disk"},
            {6, "Event"},
            {7, "EXE"},
            {1, "File"},
            {5, "Process"},
            {4, "Registry"},
            {2, "Service"},
            {8, "WMI"}
        }

        ' Sensor Check Action to Service Mappings
        Private Shared _sensorCheckActionToService As New Dictionary(Of Int32, String) From {
            {2048, "CURRENT"},
            {1024, "FAN"},
            {4096, "POWER"},
            {512, "TEMPERATURE"},
            {256, "VOLTAGE"}
        }


        ''' <summary>
        ''' Both dependencies are required and are shared with the helper repository and alert
        ''' template factory created here.
        ''' </summary>
        Public Sub New(connectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory, connectionSettings As EvvaLinCommon.IEvvaLinConnectionSettings)
            If (connectionFactory Is Nothing) Then
                Throw New ArgumentNullException("connectionFactory", "connection factory can't be null")
            End If

            If (connectionSettings Is Nothing) Then
                Throw New ArgumentNullException("connectionSettings", "connection setting can't be null")
            End If

            _connectionFactory = connectionFactory
            _connectionSettings = connectionSettings

            ' Each MonitorMaxTileRepo gets its own IpServicesRepo, so each instance loads and
            ' caches the ipservices table separately on first use.
            _ipServicesRepo = New IpServicesRepo(connectionFactory, connectionSettings)

            ' Alert templates are fetched per monitor row through this factory, using the same
            ' connection factory and settings as the monitor query.
            _alertTemplateFactory = New EvvaLinCommon.AlertTemplateFactory(connectionFactory, connectionSettings, g_Logger)

            _logger = g_Logger
        End Sub

        ''' <summary>
        ''' Takes its dependencies from the globals objConfig and g_Logger plus a new
        ''' EvvaLinConnectionFactory. Unlike the other constructor it checks nothing for Nothing.
        ''' </summary>
        <Obsolete("Use constructor that takes in dependencies instead.")>
        Public Sub New()
            _connectionFactory = New EvvaLinConnection.EvvaLinConnectionFactory
            _connectionSettings = objConfig
            _ipServicesRepo = New IpServicesRepo(_connectionFactory, _connectionSettings)
            _alertTemplateFactory = New EvvaLinCommon.AlertTemplateFactory(_connectionFactory, _connectionSettings, g_Logger)
            _logger = g_Logger
        End Sub

        ''' <summary>
        ''' Returns one Monitor per row that passes all numeric parses. A row that fails any parse
        ''' is skipped without logging. A DatabaseAccessException is logged and the monitors built
        ''' so far are returned; any other exception propagates.
        ''' </summary>
        Public Function GetMonitors(computerId As Integer) As IEnumerable(Of Interfaces.Models.IMonitor) Implements Interfaces.Repos.IMonitorMaxTileRepo.GetMonitors
            Dim Monitors As IList(Of Interfaces.Models.IMonitor) = New List(Of Interfaces.Models.IMonitor)()
            ' Reads every agent of the computer whose CheckAction is not 0. Overridden,
            ' PluginMonitor, GroupMonitor and DataCollecting are SQL boolean expressions over the
            ' LEFT JOINs, so each reflects whether a matching row exists in the joined table.
            ' Group and plugin names come from those joins, and history columns come from
            ' h_agents.
            Dim query As String = "SELECT a.AgentID, a.ComputerId, a.DeviceId, a.Name, a.CheckAction, a.AlertAction, a.AlertStyle, a.`Where`, a.What, a.DataOut, a.Comparor, a.LastScan, a.FailCount, a.Changed, a.WarningCount, a.`Interval`, a.AgentDefaultGuid, (aao.AgentDefaultGuid Is Not NULL Or (gac.NotGroupMaintained Is Not NULL And gac.NotGroupMaintained = 1) OR (gacd.NotGroupMaintained IS NOT NULL AND gacd.NotGroupMaintained = 1)) AS Overridden, (aga.AgentDefaultGuid Is Not NULL) AS PluginMonitor, aga.GenerationMethod As PluginSourceName, (gac.NotGroupMaintained Is Not NULL OR gacd.NotGroupMaintained Is Not NULL) AS GroupMonitor, ga.GroupId As GroupSource, mg.FullName As GroupSourceFullName, (dc.AgentID Is Not NULL) AS DataCollecting, ha.LastSuccessDate,ha.LastSuccessData, ha.LastWarningDate, ha.LastWarningData, ha.LastFailDate, ha.LastFailData, ha.Checks, ha.Fails, nd.Name as DeviceName FROM `agents` a LEFT JOIN `autoagentsoverrides` aao ON a.AgentID = aao.AgentId And a.AgentDefaultGUID = aao.AgentDefaultGuid LEFT JOIN `autogeneratedagents` aga ON a.AgentDefaultGuid = aga.AgentDefaultGuid LEFT JOIN `groupagentscontrol` gac ON a.AgentID = gac.AgentID LEFT JOIN `groupagentscontroldevices` gacd ON a.AgentID = gacd.AgentID LEFT JOIN `groupagents` ga ON gac.GroupAgentID = ga.AgentID OR gacd.GroupAgentID = ga.AgentID LEFT JOIN `mastergroups` mg ON ga.GroupID = mg.GroupID LEFT JOIN `datacollectors` dc ON a.AgentID = dc.AgentID LEFT JOIN `h_agents` ha ON a.AgentID = ha.AgentID LEFT JOIN `NetworkDevices` nd ON a.DeviceID = nd.DeviceID WHERE (a.ComputerID = @computerId) AND a.CheckAction <> 0;"
            ' The computer id is sent as its decimal string form, e.g. 42 becomes "42".
            Dim parameters As IList(Of IQueryParameter) = New List(Of IQueryParameter) From {New QueryParameter("@computerId", computerId.ToString())}

            Try
                Using connection = _connectionFactory.CreateConnection(_connectionSettings)
                    Using resultSet As System.Data.DataSet = connection.ExecuteQuery(CreateParameterizedQuery(query, parameters))
                        ' An empty or missing result leaves the list empty rather than failing.
                        If resultSet IsNot Nothing AndAlso resultSet.Tables.Count > 0 Then
                            Dim dt As System.Data.DataTable = resultSet.Tables(0)
                            Const CheckIDColumn As String = "AgentID"
                            Const CheckNameColumn As String = "Name"
                            Const CheckActionColumn As String = "CheckAction"
                            Const AlertActionIDColumn As String = "AlertAction"
                            Const AlertStyleColumn As String = "AlertStyle"
                            Const AlertWhereColumn As String = "Where"
                            Const WhatColumn As String = "What"
                            Const LastScanColumn As String = "LastScan"
                            Const StateChangeIntervalColumn As String = "Interval"
                            Const LastChangeColumn As String = "Changed"
                            Const ResultComparorColumn As String = "Comparor"
                            Const FailCountColumn As String = "FailCount"
                            Const WarnCountColumn As String = "WarningCount"
                            Const DataOutColumn As String = "DataOut"
                            Const OverriddenColumn As String = "Overridden"
                            Const PluginMonitorColumn As String = "PluginMonitor"
                            Const PluginSourceNameColumn As String = "PluginSourceName"
                            Const GroupMonitorColumn As String = "GroupMonitor"
                            Const GroupSourceNameColumn As String = "GroupSourceFullName"
                            Const DataCollectingColumn As String = "DataCollecting"
                            Const lastSuccessDateColumn As String = "LastSuccessDate"
                            Const lastSuccessDataColumn As String = "LastSuccessData"
                            Const lastWarningDateColumn As String = "LastWarningDate"
                            Const lastWarningDataColumn As String = "LastWarningData"
                            Const lastFailDateColumn As String = "LastFailDate"
                            Const lastFailDataColumn As String = "LastFailData"
                            Const checkStatHistoryChecksColumn As String = "Checks"
                            Const checkStatHistoryFailsColumn As String = "Fails"


                            ' All ordinals are resolved once per call. A column absent from the
                            ' result makes Columns(name) return Nothing and .Ordinal throw, which
                            ' escapes the DatabaseAccessException handler.
                            Dim CheckIDOrdinal As Integer = dt.Columns(CheckIDColumn).Ordinal
                            Dim CheckNameOrdinal As Integer = dt.Columns(CheckNameColumn).Ordinal
                            Dim CheckActionIDOrdinal As Integer = dt.Columns(CheckActionColumn).Ordinal
                            Dim AlertActionIDOrdinal As Integer = dt.Columns(AlertActionIDColumn).Ordinal
                            Dim AlertStyleOrdinal As Integer = dt.Columns(AlertStyleColumn).Ordinal
                            Dim AlertWhereOrdinal As Integer = dt.Columns(AlertWhereColumn).Ordinal
                            Dim WhatOrdinal As Integer = dt.Columns(WhatColumn).Ordinal
                            Dim LastScanOrdinal As Integer = dt.Columns(LastScanColumn).Ordinal
                            Dim StateChangeIntervalOrdinal As Integer = dt.Columns(StateChangeIntervalColumn).Ordinal
                            Dim LastChangeOrdinal As Integer = dt.Columns(LastChangeColumn).Ordinal
                            Dim DataComparisonOrdinal As Integer = dt.Columns(ResultComparorColumn).Ordinal
                            Dim FailCountOrdinal As Integer = dt.Columns(FailCountColumn).Ordinal
                            Dim WarningCountOrdinal As Integer = dt.Columns(WarnCountColumn).Ordinal
                            Dim DataOutOrdinal As Integer = dt.Columns(DataOutColumn).Ordinal
                            Dim OverriddenOrdinal As Integer = dt.Columns(OverriddenColumn).Ordinal
                            Dim PluginMonitorOrdinal As Integer = dt.Columns(PluginMonitorColumn).Ordinal
                            Dim PluginSourceNameOrdinal As Integer = dt.Columns(PluginSourceNameColumn).Ordinal
                            Dim GroupMonitorOrdinal As Integer = dt.Columns(GroupMonitorColumn).Ordinal
                            Dim GroupSourceNameOrdinal As Integer = dt.Columns(GroupSourceNameColumn).Ordinal
                            Dim DataCollectingOrdinal As Integer = dt.Columns(DataCollectingColumn).Ordinal
                            Dim lastSuccessDateOrdinal As Integer = dt.Columns(lastSuccessDateColumn).Ordinal
                            Dim lastSuccessDataOrdinal As Integer = dt.Columns(lastSuccessDataColumn).Ordinal
                            Dim lastWarningDateOrdinal As Integer = dt.Columns(lastWarningDateColumn).Ordinal
                            Dim lastWarningDataOrdinal As Integer = dt.Columns(lastWarningDataColumn).Ordinal
                            Dim lastFailDateOrdinal As Integer = dt.Columns(lastFailDateColumn).Ordinal
                            Dim lastFailDataOrdinal As Integer = dt.Columns(lastFailDataColumn).Ordinal
                            Dim checkStatHistoryChecksOrdinal As Integer = dt.Columns(checkStatHistoryChecksColumn).Ordinal
                            Dim checkStatHistoryFailsOrdinal As Integer = dt.Columns(checkStatHistoryFailsColumn).Ordinal
                            Dim computerIdOrdinal As Integer = dt.Columns("ComputerId").Ordinal
                            Dim deviceIdOrdinal As Integer = dt.Columns("DeviceId").Ordinal

                            ' Get NoAction Alert Template, so that we can get the ID for it so that
                            ' when a user clicks a checkbox to enable or disable an alert, the correct
                            ' ID will be used.
                            _alertTemplateFactory.GetAlertTemplateByID(1, True)
                            ' These two labels are cleared again at the top of each row so a value
                            ' from the previous row never carries over.
                            Dim monitorTarget As String = String.Empty
                            Dim monitorGroup As String = String.Empty

                            For Each dr As System.Data.DataRow In dt.Rows
                                monitorTarget = String.Empty
                                monitorGroup = String.Empty
                                ' The flag columns are converted directly; CType throws if one of
                                ' them holds DBNull.
                                Dim Overridden As Boolean = CType(dr(OverriddenOrdinal), Boolean)
                                Dim PluginMonitor As Boolean = CType(dr(PluginMonitorOrdinal), Boolean)
                                Dim GroupMonitor As Boolean = CType(dr(GroupMonitorOrdinal), Boolean)
                                Dim dataCollecting As Boolean = CType(dr(DataCollectingOrdinal), Boolean)

                                Dim checkID As Integer
                                Dim checkActionID As Integer
                                Dim alertTemplateID As Integer
                                Dim status As Integer
                                Dim stateChangeInterval As Integer
                                Dim serviceID As Integer
                                Dim resultComparor As Integer
                                Dim failCount As Integer
                                Dim warnCount As Integer
                                Dim rowComputerId As Integer
                                Dim deviceId As Integer

                                ' The first gate requires the ID, check action, alert template,
                                ' alert style and interval columns to parse as Int32. Parsing goes
                                ' through ToString, so DBNull or non-numeric text drops the whole
                                ' row.
                                If Int32.TryParse(dr(CheckIDOrdinal).ToString(), checkID) AndAlso
                                    Int32.TryParse(dr(CheckActionIDOrdinal).ToString(), checkActionID) AndAlso
                                    Int32.TryParse(dr(AlertActionIDOrdinal).ToString(), alertTemplateID) AndAlso
                                    Int32.TryParse(dr(AlertStyleOrdinal).ToString(), status) AndAlso
                                    Int32.TryParse(dr(StateChangeIntervalOrdinal).ToString(), stateChangeInterval) Then

                                    ' What must be an integer or empty. When it is empty, TryParse
                                    ' has already set serviceID to 0, so later lookups use 0.
                                    If Int32.TryParse(dr(WhatOrdinal).ToString(), serviceID) OrElse String.IsNullOrEmpty(dr(WhatOrdinal).ToString()) Then
                                        ' The second gate covers the comparison, fail and warning
                                        ' counts, and the row's computer and device ids. Any
                                        ' failure skips the row.
                                        If Int32.TryParse(dr(DataComparisonOrdinal).ToString(), resultComparor) AndAlso
                                            Int32.TryParse(dr(FailCountOrdinal).ToString(), failCount) AndAlso
                                            Int32.TryParse(dr(WarningCountOrdinal).ToString(), warnCount) AndAlso
                                               Int32.TryParse(dr(computerIdOrdinal).ToString(), rowComputerId) AndAlso
                                               Int32.TryParse(dr(deviceIdOrdinal).ToString(), deviceId) Then

                                            ' Determine Monitor Target for display in GUI
                                            Select Case checkActionID
                                                ' For check action 6, serviceID is first looked up
                                                ' in the fixed host table, e.g. serviceID 3 gives
                                                ' "Disk". Otherwise the plugin registry is tried,
                                                ' and if neither matches the target stays empty.
                                                Case 6
                                                    If _systemCheckActionToHost.ContainsKey(serviceID) Then
                                                        monitorTarget = _systemCheckActionToHost(serviceID)
                                                    Else
                                                        Try
                                                            ' Any exception from the plugin lookup or cast is
                                                            ' swallowed, leaving monitorTarget empty for this
                                                            ' row instead of aborting the list.
                                                            If (objPlugin.MonitorPlugin.Contains(serviceID)) Then
                                                                monitorTarget = CType(objPlugin.MonitorPlugin(serviceID), IControlMonitor).MonitorName
                                                            End If
                                                        Catch ex As Exception
                                                        End Try
                                                    End If
                                                ' Check actions 5, 7 and 8 get fixed target labels;
                                                ' serviceID plays no part.
                                                Case 5
                                                    monitorTarget = "Perf"
                                                Case 8
                                                    monitorTarget = "Sensor"
                                                Case 7
                                                    monitorTarget = "Bandwidth"
                                                Case Else
                                                    ' Any other check action shows the raw Where column
                                                    ' text as its target.
                                                    monitorTarget = dr(AlertWhereOrdinal).ToString()
                                            End Select

                                            ' Determine Monitor type for display in GUI
                                            If DirectCast(dr("CheckAction"), Integer) >= 9 AndAlso DirectCast(dr("CheckAction"), Integer) <= 13 Then
                                                ' For CheckAction 9 to 13 the device name replaces
                                                ' whatever target the Select chose. These values are
                                                ' not cases in the group Select below, so the PING
                                                ' or TCP label set here survives; 11 to 13 leave the
                                                ' group empty and fall back to serviceID.
                                                monitorTarget = dr("DeviceName").ToString()
                                                ' the server returns 9 for ping and 10 for tcp
                                                If DirectCast(dr("CheckAction"), Integer) = 9 Then
                                                    monitorGroup = "PING"
                                                ElseIf DirectCast(dr("CheckAction"), Integer) = 10 Then
                                                    monitorGroup = "TCP"
                                                End If
                                            End If

                                            ' Determine Monitor Group for display in GUI
                                            Select Case checkActionID
                                                ' Takes the text before the first "!!!" in DataOut.
                                                ' E.g. "Processor!!!% Time" gives "Processor". A
                                                ' DataOut without "!!!" yields the whole text plus
                                                ' the appended space, and the space also keeps an
                                                ' empty DataOut from producing an empty split
                                                ' result.
                                                Case 5
                                                    monitorGroup = Split(String.Concat(dr(DataOutOrdinal).ToString(), " "), "!!!")(0)
                                                Case 1
                                                    If dr(AlertWhereOrdinal).ToString().ToLower().StartsWith("http") Then
                                                        monitorGroup = "HTPING"
                                                    Else
                                                        monitorGroup = "PING"
                                                    End If
                                                Case 4
                                                    monitorGroup = "SNMP"

                                                Case 2
                                                    ' Resolves serviceID as a TCP port name, e.g. port
                                                    ' 80 with protocol 6 returns whatever name the
                                                    ' ipservices table holds for that pair. The second
                                                    ' lookup is a dictionary hit on the already loaded
                                                    ' cache. A miss yields Nothing, which the fallback
                                                    ' below replaces with the number.
                                                    monitorGroup = If(_ipServicesRepo.GetIpService(serviceID, TCP_PROTOCOL) IsNot Nothing, _ipServicesRepo.GetIpService(serviceID, TCP_PROTOCOL).Name, Nothing)

                                                Case 3
                                                    ' Same lookup as case 2 but with the UDP protocol
                                                    ' number.
                                                    monitorGroup = If(_ipServicesRepo.GetIpService(serviceID, UDP_PROTOCOL) IsNot Nothing, _ipServicesRepo.GetIpService(serviceID, UDP_PROTOCOL).Name, Nothing)

                                                Case 6
                                                    ' Compares serviceID with 6, the value of
                                                    ' TCP_PROTOCOL. Only then is every "!!!" removed
                                                    ' from DataOut; otherwise DataOut is shown
                                                    ' unchanged.
                                                    If serviceID = TCP_PROTOCOL Then
                                                        monitorGroup = dr(DataOutOrdinal).ToString().Replace("!!!", "")
                                                    Else
                                                        monitorGroup = dr(DataOutOrdinal).ToString()
                                                    End If
                                                Case 8
                                                    ' Sensor codes not in the table leave the group
                                                    ' empty, so the numeric fallback below applies.
                                                    If _sensorCheckActionToService.ContainsKey(serviceID) Then monitorGroup = _sensorCheckActionToService(serviceID)

                                            End Select
                                            ' Any group label shorter than two characters,
                                            ' including Nothing or empty, is replaced by the
                                            ' numeric serviceID. E.g. an unknown sensor code 8192
                                            ' gives "8192", and an empty What gives "0".
                                            If String.IsNullOrEmpty(monitorGroup) OrElse monitorGroup.Length < 2 Then
                                                monitorGroup = serviceID.ToString()
                                            End If

                                            Dim lastChanged As Nullable(Of TimeSpan) = Nothing
                                            Dim nextScan As Nullable(Of DateTime) = Nothing
                                            Dim lastClientScan As Nullable(Of DateTime) = Nothing
                                            Dim valueChangeRate As Nullable(Of Double) = Nothing
                                            Dim lastData As String = String.Empty
                                            Dim lastChange As Nullable(Of DateTime) = Nothing
                                            ' The interval is in seconds, e.g. 300 gives a 5
                                            ' minute TimeSpan. Only the "Event" branch below
                                            ' clears it.
                                            Dim intervalLength As Nullable(Of TimeSpan) = New TimeSpan(0, 0, stateChangeInterval)
                                            ' Left unassigned when LastSuccessDate is DBNull, in
                                            ' which case the enum's default (zero) value is passed
                                            ' to the monitor.
                                            Dim monstate As EvvaLinCommon.ManagedEnums.MonitorState

                                            ' _systemCheckActionToHost(6) is "Event". The branch
                                            ' is taken whenever the target text equals that
                                            ' string, most directly check action 6 with serviceID
                                            ' 6, but also a Where, plugin or device name of
                                            ' "Event". State and timing are then fixed regardless
                                            ' of the counts.
                                            If (monitorTarget = _systemCheckActionToHost(6)) Then
                                                'server wont return the client scan rate so we fake on the client side   
                                                monstate = EvvaLinCommon.ManagedEnums.MonitorState.Pass
                                                lastChanged = Nothing
                                                nextScan = Nothing
                                                lastClientScan = Nothing
                                                valueChangeRate = 1
                                                lastData = ""
                                                intervalLength = Nothing
                                            Else
                                                ' A negative failCount marks the state Unknown and
                                                ' skips all history columns, so timing values stay
                                                ' Nothing.
                                                If failCount < 0 Then
                                                    'Unknown
                                                    monstate = EvvaLinCommon.ManagedEnums.MonitorState.Unknown
                                                Else
                                                    ' Without a last success date, none of the state
                                                    ' branches run: lastData stays empty and the rate
                                                    ' and scan times stay Nothing.
                                                    If Not TypeOf (dr(lastSuccessDateColumn)) Is DBNull Then
                                                        ' The branches are checked in order: a comparor
                                                        ' equal to 17 forces Failed before counts are looked
                                                        ' at, then any failCount gives Critical, then any
                                                        ' warnCount gives Warning, otherwise Pass. The first
                                                        ' three use LastSuccessDate as the change time and
                                                        ' show the fail or warning data.
                                                        If resultComparor = UDP_PROTOCOL Then
                                                            lastChange = CType(dr(lastSuccessDateColumn), Date?)
                                                            lastData = If(TypeOf (dr(lastFailDataColumn)) Is DBNull, String.Empty, dr(lastFailDataColumn).ToString())
                                                            monstate = EvvaLinCommon.ManagedEnums.MonitorState.Failed
                                                        ElseIf (failCount > 0) Then
                                                            lastChange = CType(dr(lastSuccessDateColumn), Date?)
                                                            lastData = If(TypeOf (dr(lastFailDataColumn)) Is DBNull, String.Empty, dr(lastFailDataColumn).ToString())
                                                            monstate = EvvaLinCommon.ManagedEnums.MonitorState.Critical
                                                        ElseIf (warnCount > 0) Then
                                                            lastChange = CType(dr(lastSuccessDateColumn), Date?)
                                                            lastData = If(TypeOf (dr(lastWarningDataColumn)) Is DBNull, String.Empty, dr(lastWarningDataColumn).ToString())
                                                            monstate = EvvaLinCommon.ManagedEnums.MonitorState.Warning
                                                        Else
                                                            ' Pass
                                                            lastChange = Enumerable.Max(New List(Of Date?) From {CType(dr(lastFailDateColumn), Date?), CType(dr(lastWarningDateColumn), Date?)})
                                                            lastData = If(TypeOf (dr(lastSuccessDataColumn)) Is DBNull, String.Empty, dr(lastSuccessDataColumn).ToString())
                                                            monstate = EvvaLinCommon.ManagedEnums.MonitorState.Pass
                                                        End If
                                                        ' For Pass, lastChange was the later of LastFailDate
                                                        ' and LastWarningDate. Enumerable.Max skips Nothing
                                                        ' entries and returns Nothing if both are Nothing,
                                                        ' in which case the rate, elapsed time and scan
                                                        ' times keep their Nothing defaults.
                                                        If lastChange.HasValue Then
                                                            Dim checks = 0
                                                            ' Unparsable or DBNull history counts count as 0.
                                                            Integer.TryParse(dr(checkStatHistoryChecksOrdinal).ToString(), checks)
                                                            Dim fails = 0
                                                            Integer.TryParse(dr(checkStatHistoryFailsOrdinal).ToString(), fails)
                                                            ' The rate is checks over checks plus fails, rounded
                                                            ' to three places. E.g. 9 checks and 3 fails give 9
                                                            ' / 12 = 0.75, and 2 checks and 1 fail give 0.667.
                                                            ' Zero of both gives 0 instead of dividing by zero.
                                                            Dim total = checks + fails
                                                            If total = 0 Then
                                                                valueChangeRate = 0
                                                            Else
                                                                valueChangeRate = Math.Round(checks / total, 3)
                                                            End If

                                                            ' Elapsed time since lastChange is rounded up to
                                                            ' whole seconds using local Now. E.g. 125.2 s
                                                            ' becomes 126 s, which the back-dating below then
                                                            ' reduces modulo the interval.
                                                            lastChanged = TimeSpan.FromSeconds(Math.Ceiling(Now.Subtract(lastChange.Value).TotalSeconds))

                                                            ' This back-dates to the last whole interval
                                                            ' boundary. Example: 726 s elapsed with a 300 s
                                                            ' interval gives 726 Mod 300 = 126, so nextScan is
                                                            ' now minus 126 s and lastClientScan is now plus 174
                                                            ' s. An interval of 0 leaves both scan times as
                                                            ' Nothing.
                                                            If stateChangeInterval <> 0 Then
                                                                nextScan = Now.AddSeconds(0 - CInt(lastChanged.Value.TotalSeconds Mod stateChangeInterval))
                                                                lastClientScan = nextScan.Value.AddSeconds(stateChangeInterval)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If


                                            ' The alert template is fetched per row by its id.
                                            ' Overridden is passed as False unless the monitor is
                                            ' a plugin or group monitor. The AlertStyle column
                                            ' value is cast straight to the AlertStyle enum, and
                                            ' the plugin and group source names become empty
                                            ' strings when their joins found nothing.
                                            Monitors.Add(New Models.Monitor(checkID,
                                                                   dr(CheckNameOrdinal).ToString(),
                                                                   monitorTarget,
                                                                   monitorGroup,
                                                                   monstate,
                                                                   dataCollecting,
                                                                   nextScan,
                                                                   _alertTemplateFactory.GetAlertTemplateByID(alertTemplateID, False),
                                                                   If(PluginMonitor OrElse GroupMonitor, Overridden, False),
                                                                   PluginMonitor,
                                                                   GroupMonitor,
                                                                   lastData,
                                                                   lastClientScan,
                                                                   lastChanged,
                                                                   intervalLength,
                                                                   CType(status, EvvaLinCommon.ManagedEnums.AlertStyle),
                                                                   valueChangeRate,
                                                                   dr(PluginSourceNameOrdinal).ToString(),
                                                                   dr(GroupSourceNameOrdinal).ToString(),
                                                                   rowComputerId,
                                                                   deviceId))
                                        End If
                                    End If
                                End If

                            Next

                        End If
                    End Using
                End Using
            Catch ex As DatabaseAccessException
                ' Logs with the computer id and lets the method return the monitors added before
                ' the failure.
                LogException(ex, $"Error retrieving monitor list for computer {computerId}")
            End Try

            Return Monitors
        End Function

        ''' <summary>
        ''' Same helper as in IpServicesRepo: a missing parameter list is replaced by an empty one
        ''' so Parameters is never Nothing.
        ''' </summary>
        Private Function CreateParameterizedQuery(query As String, Optional parameters As IList(Of IQueryParameter) = Nothing) As ParameterizedQuery
            Dim qParams As IList(Of IQueryParameter) = New List(Of IQueryParameter)()

            If parameters IsNot Nothing Then qParams = parameters

            Return New ParameterizedQuery() With {.Query = query, .Parameters = qParams}
        End Function

        ''' <summary>
        ''' Logging is skipped silently when no logger is set. Otherwise the entry holds the
        ''' message, the whole InnerException message chain, and the outer stack trace.
        ''' </summary>
        Private Sub LogException(ex As Exception, message As String)
            If Me._logger IsNot Nothing Then
                Dim sb As New Text.StringBuilder
                sb.AppendLine(message)
                sb.AppendLine(ex.Message)
                Dim iex As Exception = ex.InnerException
                While iex IsNot Nothing
                    sb.AppendLine(iex.Message)
                    iex = iex.InnerException
                End While

                sb.AppendLine(ex.StackTrace.ToString())
                _logger.Error(sb.ToString())
            End If
        End Sub

        ''' <summary>
        ''' Contains no Await, so GetMonitors runs synchronously on the calling thread and the
        ''' result comes back as an already completed task. An exception escaping GetMonitors is
        ''' stored in the returned task rather than thrown from the call.
        ''' </summary>
        Public Async Function GetMonitorsAsync(computerId As Integer) As Task(Of IEnumerable(Of Interfaces.Models.IMonitor)) Implements Interfaces.Repos.IMonitorMaxTileRepo.GetMonitorsAsync
            Return GetMonitors(computerId)
        End Function


    End Class

End Namespace
