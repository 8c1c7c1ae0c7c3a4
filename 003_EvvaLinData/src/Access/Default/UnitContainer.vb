Imports System.Data.Common
Imports System.Reflection
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.ViewModels

Namespace Access.Default
    ''' <summary>
    ''' The list queries of the computer screen's grids (events, commands, tickets, scripts). Each
    ''' takes the grid's criteria text (see StubCriteria), reads the rows by parameterized SQL on
    ''' the unit of work's connection (one computer's rows when the criteria names its id) and
    ''' filters, sorts and pages them in memory.
    ''' </summary>
    Public Class UnitContainer
        Private ReadOnly _context As AccessDBContext

        Public Sub New(context As AccessDBContext)
            _context = context
            EventLogStubs = New EventLogStubQueries(Me)
            CommandStubs = New CommandStubQueries(Me)
            TicketStubs = New TicketStubQueries(Me)
            ScriptStubs = New ScriptStubQueries(Me)
            Hotfixes = New HotfixQueries(Me)
        End Sub

        Public ReadOnly Property EventLogStubs As EventLogStubQueries
        Public ReadOnly Property CommandStubs As CommandStubQueries
        Public ReadOnly Property TicketStubs As TicketStubQueries
        Public ReadOnly Property ScriptStubs As ScriptStubQueries
        Public ReadOnly Property Hotfixes As HotfixQueries

        ''' <summary>
        ''' Runs the select and fills one T per row: each column sets the writable property of the
        ''' same name (case ignored); NULL leaves the property at its default.
        ''' </summary>
        Friend Function ReadRows(Of T As New)(sql As String, ParamArray parameters() As KeyValuePair(Of String, Object)) As List(Of T)
            Dim connection As DbConnection = _context.Database.Connection
            Dim opened As Boolean = False
            If connection.State <> ConnectionState.Open Then
                connection.Open()
                opened = True
            End If
            Try
                Using command As DbCommand = connection.CreateCommand()
                    command.CommandText = sql
                    If _context.Database.CurrentTransaction IsNot Nothing Then command.Transaction = _context.Database.CurrentTransaction.UnderlyingTransaction
                    For Each pair In parameters
                        Dim p As DbParameter = command.CreateParameter()
                        p.ParameterName = pair.Key
                        p.Value = If(pair.Value, DBNull.Value)
                        command.Parameters.Add(p)
                    Next
                    Dim rows As New List(Of T)
                    Using reader As DbDataReader = command.ExecuteReader()
                        Dim props(reader.FieldCount - 1) As PropertyInfo
                        For i As Integer = 0 To reader.FieldCount - 1
                            props(i) = GetType(T).GetProperty(reader.GetName(i), BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                            If props(i) IsNot Nothing AndAlso Not props(i).CanWrite Then props(i) = Nothing
                        Next
                        While reader.Read()
                            Dim row As New T
                            For i As Integer = 0 To reader.FieldCount - 1
                                If props(i) Is Nothing OrElse reader.IsDBNull(i) Then Continue For
                                Dim target As Type = If(Nullable.GetUnderlyingType(props(i).PropertyType), props(i).PropertyType)
                                Dim value As Object = reader.GetValue(i)
                                If target.IsEnum Then
                                    value = [Enum].ToObject(target, Convert.ToInt32(value))
                                ElseIf target Is GetType(DateTimeOffset) Then
                                    value = New DateTimeOffset(Convert.ToDateTime(value))
                                ElseIf target Is GetType(Guid) Then
                                    ' An id that is no GUID leaves the property empty.
                                    Dim id As Guid
                                    If Not Guid.TryParse(Convert.ToString(value), id) Then Continue For
                                    value = id
                                Else
                                    value = Convert.ChangeType(value, target)
                                End If
                                props(i).SetValue(row, value, Nothing)
                            Next
                            rows.Add(row)
                        End While
                    End Using
                    Return rows
                End Using
            Finally
                If opened Then connection.Close()
            End Try
        End Function

        ''' <summary>
        ''' The computer id the criteria requires (EQ on ComputerId/ComputerID), or Nothing.
        ''' </summary>
        Friend Shared Function ComputerIdOf(criteria As String) As Integer?
            Dim text As String = StubCriteria.FindEquals(criteria, "ComputerId")
            Dim id As Integer
            If text IsNot Nothing AndAlso Integer.TryParse(text, id) Then Return id
            Return Nothing
        End Function

        ''' <summary>
        ''' The keys of the rows meeting the criteria, in the sort's order, at most countLimit
        ''' (all for a negative limit).
        ''' </summary>
        Friend Shared Function KeysOf(Of T, TKey)(rows As IEnumerable(Of T), criteria As String, sortOrder As String, countLimit As Integer, key As Func(Of T, TKey)) As IEnumerable(Of TKey)
            Dim selected As IEnumerable(Of TKey) = StubCriteria.Sort(StubCriteria.Filter(rows, criteria), sortOrder).Select(key)
            If countLimit >= 0 Then selected = selected.Take(countLimit)
            Return selected.ToList()
        End Function

        Friend Shared Function Parameter(name As String, value As Object) As KeyValuePair(Of String, Object)
            Return New KeyValuePair(Of String, Object)(name, value)
        End Function
    End Class

    ''' <summary>
    ''' Queries over a computer's event log (eventlogs).
    ''' </summary>
    Public Class EventLogStubQueries
        Private ReadOnly _container As UnitContainer

        Friend Sub New(container As UnitContainer)
            _container = container
        End Sub

        Private Function ReadEvents(criteria As String) As List(Of EventLogViewModel)
            Dim computerId As Integer? = UnitContainer.ComputerIdOf(criteria)
            Return _container.ReadRows(Of EventLogViewModel)(
                "SELECT MD5(CONCAT_WS('|', ComputerID, LogName, EventID, EventType, Source, TimeGen, Message)) AS Md5Key," &
                " ComputerID AS ComputerId, BlackListId, EventID AS EventId, EventType, LogName, Message, Source AS EventSource," &
                " IF(YEAR(TimeGen) = 0, NULL, TimeGen) AS TimeGen, IF(YEAR(Last_date) = 0, NULL, Last_date) AS LastDate" &
                " FROM eventlogs WHERE (@computerId IS NULL OR ComputerID = @computerId) ORDER BY TimeGen DESC",
                UnitContainer.Parameter("@computerId", computerId))
        End Function

        Public Function GetEventLogStubsCriteriaInformation(criteria As String) As StubQuery(Of ViewModelSummaryInformation)
            Return New StubQuery(Of ViewModelSummaryInformation)(
                Function() New ViewModelSummaryInformation With {.RowCount = StubCriteria.Filter(ReadEvents(criteria), criteria).Count()})
        End Function

        ''' <summary>
        ''' The page of pageSize rows from pageStart, newest first.
        ''' </summary>
        Public Function GetEventLogStubsEventViewPage(pageStart As Integer, pageSize As Integer, currentKey As String, criteria As String) As StubQuery(Of IEnumerable(Of EventLogViewModel))
            Return New StubQuery(Of IEnumerable(Of EventLogViewModel))(
                Function() StubCriteria.Filter(ReadEvents(criteria), criteria).Skip(Math.Max(pageStart, 0)).Take(pageSize).ToList())
        End Function

        Public Function GetEventLogStubsEventKeys(criteria As String, sortOrder As String, countLimit As Integer) As StubQuery(Of IEnumerable(Of String))
            Return New StubQuery(Of IEnumerable(Of String))(
                Function() UnitContainer.KeysOf(ReadEvents(criteria), criteria, sortOrder, countLimit, Function(e) e.Md5Key))
        End Function

        Public Function GetEventLogStubsEventViewByKeys(keys As List(Of String), criteria As String) As StubQuery(Of IEnumerable(Of EventLogViewModel))
            Return New StubQuery(Of IEnumerable(Of EventLogViewModel))(
                Function()
                    Dim wanted As New HashSet(Of String)(keys)
                    Return StubCriteria.Filter(ReadEvents(criteria), criteria).Where(Function(e) wanted.Contains(e.Md5Key)).ToList()
                End Function)
        End Function

        ''' <summary>
        ''' The computer's error and warning counts per log name.
        ''' </summary>
        Public Function GetEventLogsSummary(computerId As Integer) As StubQuery(Of EventLogsSummaryViewModel)
            Return New StubQuery(Of EventLogsSummaryViewModel)(
                Function()
                    Dim summary As New EventLogsSummaryViewModel
                    For Each e In _container.ReadRows(Of EventLogViewModel)(
                        "SELECT LogName, EventType FROM eventlogs WHERE ComputerID = @computerId", UnitContainer.Parameter("@computerId", computerId))
                        Dim counts As Dictionary(Of String, Integer) = Nothing
                        If e.EventType = EvvaLinCommon.ManagedEnums.EventLogType.Error Then counts = summary.ErrorCounts
                        If e.EventType = EvvaLinCommon.ManagedEnums.EventLogType.Warning Then counts = summary.WarningCounts
                        If counts Is Nothing Then Continue For
                        Dim count As Integer = 0
                        counts.TryGetValue(If(e.LogName, ""), count)
                        counts(If(e.LogName, "")) = count + 1
                    Next
                    Return summary
                End Function)
        End Function
    End Class

    ''' <summary>
    ''' Queries over the commands sent to a computer (commands).
    ''' </summary>
    Public Class CommandStubQueries
        Private ReadOnly _container As UnitContainer

        Friend Sub New(container As UnitContainer)
            _container = container
        End Sub

        Private Function ReadCommands(criteria As String, Optional ids As List(Of Integer) = Nothing) As List(Of CommandViewModel)
            Dim computerId As Integer? = If(criteria Is Nothing, Nothing, UnitContainer.ComputerIdOf(criteria))
            Dim rows = _container.ReadRows(Of CommandViewModel)(
                "SELECT cmdid AS CommandId, ComputerID AS ComputerId, Command AS RemoteCommandId, Status AS StatusId, output AS Output," &
                " Parameters, IF(YEAR(DateUpdated) = 0, NULL, DateUpdated) AS DateUpdated" &
                " FROM commands WHERE (@computerId IS NULL OR ComputerID = @computerId) ORDER BY cmdid DESC",
                UnitContainer.Parameter("@computerId", computerId))
            If ids IsNot Nothing Then rows = rows.Where(Function(c) ids.Contains(c.CommandId)).ToList()
            Return rows
        End Function

        Public Function GetCommandStubsCriteriaInformation(criteria As String) As StubQuery(Of ViewModelSummaryInformation)
            Return New StubQuery(Of ViewModelSummaryInformation)(
                Function()
                    Dim rows = StubCriteria.Filter(ReadCommands(criteria), criteria).ToList()
                    Return New CommandsSummaryInformation With {
                        .RowCount = rows.Count,
                        .FailedCount = rows.Where(Function(c) c.StatusId = 4 OrElse c.StatusId = -1).Count(),
                        .RunningCount = rows.Where(Function(c) c.StatusId >= 0 AndAlso c.StatusId < 3).Count()}
                End Function)
        End Function

        Public Function GetCommandStubsViewPage(pageStart As Integer, pageSize As Integer, currentKey As String, criteria As String) As StubQuery(Of IEnumerable(Of CommandViewModel))
            Return New StubQuery(Of IEnumerable(Of CommandViewModel))(
                Function() StubCriteria.Filter(ReadCommands(criteria), criteria).Skip(Math.Max(pageStart, 0)).Take(pageSize).ToList())
        End Function

        Public Function GetCommandsViewKeys(criteria As String, sortOrder As String, countLimit As Integer) As StubQuery(Of IEnumerable(Of Integer))
            Return New StubQuery(Of IEnumerable(Of Integer))(
                Function() UnitContainer.KeysOf(ReadCommands(criteria), criteria, sortOrder, countLimit, Function(c) c.CommandId))
        End Function

        Public Function GetCommandsViewByKeys(ids As List(Of Integer)) As StubQuery(Of IEnumerable(Of CommandViewModel))
            Return New StubQuery(Of IEnumerable(Of CommandViewModel))(Function() ReadCommands(Nothing, ids))
        End Function
    End Class

    ''' <summary>
    ''' Queries over tickets, with status and priority names.
    ''' </summary>
    Public Class TicketStubQueries
        Private ReadOnly _container As UnitContainer

        Friend Sub New(container As UnitContainer)
            _container = container
        End Sub

        Private Function ReadTickets(criteria As String, Optional ids As List(Of Integer) = Nothing) As List(Of TicketExtendedViewModel)
            Dim computerId As Integer? = If(criteria Is Nothing, Nothing, UnitContainer.ComputerIdOf(criteria))
            Dim rows = _container.ReadRows(Of TicketExtendedViewModel)(
                "SELECT t.TicketID AS TicketId, t.ComputerID AS ComputerId, t.ClientID AS ClientId, c.Name AS ClientName, t.LocationID AS LocationId," &
                " t.Subject, t.Status AS TicketStatusId, s.TicketStatus, t.Priority AS TicketPriorityId, p.name AS TicketPriority," &
                " t.UserID AS TicketOwnerId, u.Name AS TicketOwner, t.Level AS TicketLevel, t.RequestorEmail AS TicketEmail, t.ExternalID AS ExternalId," &
                " IF(YEAR(t.StartedDate) = 0, NULL, t.StartedDate) AS StartedDate, IF(YEAR(t.UpdateDate) = 0, NULL, t.UpdateDate) AS UpdateDate," &
                " IF(YEAR(t.DueDate) = 0, NULL, t.DueDate) AS TicketDueDate" &
                " FROM tickets t LEFT JOIN ticketstatus s ON s.TicketStatusID = t.Status LEFT JOIN ticketpriority p ON p.Priority = t.Priority" &
                " LEFT JOIN clients c ON c.ClientID = t.ClientID LEFT JOIN users u ON u.UserID = t.UserID" &
                " WHERE (@computerId IS NULL OR t.ComputerID = @computerId) ORDER BY t.TicketID DESC",
                UnitContainer.Parameter("@computerId", computerId))
            If ids IsNot Nothing Then rows = rows.Where(Function(t) ids.Contains(t.TicketId)).ToList()
            Return rows
        End Function

        Public Function GetTicketStubsCriteriaInformation(criteria As String) As StubQuery(Of ViewModelSummaryInformation)
            Return New StubQuery(Of ViewModelSummaryInformation)(
                Function()
                    Dim rows = StubCriteria.Filter(ReadTickets(criteria), criteria).ToList()
                    Return New TicketsSummaryInformation With {
                        .RowCount = rows.Count,
                        .NewCount = rows.Where(Function(t) t.TicketStatusId = EvvaLinCommon.ManagedEnums.TicketStatuses.New).Count(),
                        .OpenedCount = rows.Where(Function(t) t.TicketStatusId = EvvaLinCommon.ManagedEnums.TicketStatuses.Open OrElse t.TicketStatusId = EvvaLinCommon.ManagedEnums.TicketStatuses.Stalled).Count(),
                        .ClosedCount = rows.Where(Function(t) t.TicketStatusId = EvvaLinCommon.ManagedEnums.TicketStatuses.Resolved).Count()}
                End Function)
        End Function

        Public Function GetTicketsViewKeys(criteria As String, sortOrder As String, countLimit As Integer) As StubQuery(Of IEnumerable(Of Integer))
            Return New StubQuery(Of IEnumerable(Of Integer))(
                Function() UnitContainer.KeysOf(ReadTickets(criteria), criteria, sortOrder, countLimit, Function(t) t.TicketId))
        End Function

        Public Function GetTicketsViewByKeys(ids As List(Of Integer)) As StubQuery(Of IEnumerable(Of TicketExtendedViewModel))
            Return New StubQuery(Of IEnumerable(Of TicketExtendedViewModel))(Function() ReadTickets(Nothing, ids))
        End Function
    End Class
End Namespace

Namespace Access.Default
    ''' <summary>
    ''' Queries over a computer's scripts: scheduled (scheduledscripts), queued (pendingscripts)
    ''' and running (runningscripts), keyed by (state, row id).
    ''' </summary>
    Public Class ScriptStubQueries
        Private ReadOnly _container As UnitContainer

        Friend Sub New(container As UnitContainer)
            _container = container
        End Sub

        Private Function ReadScripts(criteria As String) As List(Of ScriptStateViewModel)
            Dim computerId As Integer? = If(criteria Is Nothing, Nothing, UnitContainer.ComputerIdOf(criteria))
            Return _container.ReadRows(Of ScriptStateViewModel)(
                "SELECT @scheduled AS ScriptState, s.scheduledID AS RelevantIdentifier, s.ComputerID AS ComputerId, s.ScriptID AS ScriptId, l.ScriptName," &
                " s.Parameters, IF(YEAR(s.NextRun) = 0, NULL, s.NextRun) AS NextRun FROM scheduledscripts s LEFT JOIN lt_scripts l ON l.ScriptID = s.ScriptID" &
                " WHERE (@computerId IS NULL OR s.ComputerID = @computerId)" &
                " UNION ALL SELECT @queued, p.PendingScriptId, p.ComputerID, p.ScriptID, l.ScriptName, p.Parameters, IF(YEAR(p.NextRun) = 0, NULL, p.NextRun)" &
                " FROM pendingscripts p LEFT JOIN lt_scripts l ON l.ScriptID = p.ScriptID WHERE (@computerId IS NULL OR p.ComputerID = @computerId)" &
                " UNION ALL SELECT @running, r.ThreadID, r.ComputerID, r.ScriptID, l.ScriptName, r.Params, IF(YEAR(r.Start) = 0, NULL, r.Start)" &
                " FROM runningscripts r LEFT JOIN lt_scripts l ON l.ScriptID = r.ScriptID WHERE (@computerId IS NULL OR r.ComputerID = @computerId)",
                UnitContainer.Parameter("@computerId", computerId),
                UnitContainer.Parameter("@scheduled", CInt(ScriptStates.Scheduled)),
                UnitContainer.Parameter("@queued", CInt(ScriptStates.Queued)),
                UnitContainer.Parameter("@running", CInt(ScriptStates.Running)))
        End Function

        Public Function GetScriptStubsCriteriaInformation(criteria As String) As StubQuery(Of ViewModelSummaryInformation)
            Return New StubQuery(Of ViewModelSummaryInformation)(
                Function()
                    Dim rows = StubCriteria.Filter(ReadScripts(criteria), criteria).ToList()
                    Dim computerId As Integer? = UnitContainer.ComputerIdOf(criteria)
                    Dim failed = _container.ReadRows(Of KeyHolderViewModel)(
                        "SELECT COUNT(*) AS IntA FROM h_scripts WHERE ScriptStatus = 1 AND (@computerId IS NULL OR ComputerID = @computerId)",
                        UnitContainer.Parameter("@computerId", computerId))
                    Return New ScriptsSummaryInformation With {
                        .RowCount = rows.Count,
                        .RunningCount = rows.Where(Function(s) s.ScriptState = ScriptStates.Running).Count(),
                        .FailedCount = failed(0).IntA}
                End Function)
        End Function

        Public Function GetScriptStateViewKeys(criteria As String, sortOrder As String, countLimit As Integer) As StubQuery(Of IEnumerable(Of KeyHolderViewModel))
            Return New StubQuery(Of IEnumerable(Of KeyHolderViewModel))(
                Function() UnitContainer.KeysOf(ReadScripts(criteria), criteria, sortOrder, countLimit,
                                                Function(s) New KeyHolderViewModel With {.IntA = s.ScriptState, .IntB = s.RelevantIdentifier}))
        End Function

        Public Function GetScriptStateViewsByKeys(keys As List(Of KeyHolderViewModel)) As StubQuery(Of IEnumerable(Of ScriptStateViewModel))
            Return New StubQuery(Of IEnumerable(Of ScriptStateViewModel))(
                Function() ReadScripts(Nothing).Where(Function(s) keys.Any(Function(k) k.IntA = s.ScriptState AndAlso k.IntB = s.RelevantIdentifier)).ToList())
        End Function
    End Class
End Namespace
