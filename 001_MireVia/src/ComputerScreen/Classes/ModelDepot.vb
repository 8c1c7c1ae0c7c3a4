' Keeps one shared, in-memory cache of lookup data for the computer screen. The data comes from
' three sources: repositories created through a unit-of-work factory, SQL run through
' modMain.objdbfrm or a connection factory, and HTTP calls for probe settings. Most caches follow
' one pattern: a private field has its own lock object, the getter loads it when the field is
' Nothing, and a Refresh method or message handler sets it back to Nothing so the next read
' reloads it. Computers and probe configurations are refreshed one ID at a time, throttled to once
' per 30 seconds per ID, and each successful load publishes a model-modified message.
Imports System.Collections.Concurrent
Imports System.Collections.ObjectModel
Imports System.Data.Common
Imports System.Threading
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Interfaces
Imports EvvaLin.RepositoryAccess
Imports MireVia.ComputerScreen.ViewModels
Imports MireVia.Classes.CustomMenus
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces
Imports MireVia.EvvaLinConnection
Imports EvvaLin.Models
Imports Newtonsoft.Json.Linq
Imports EvvaLinCommon
Imports System.Net.Http
Imports EvvaLin.ExceptionHandling
Imports Automate.HttpClients

Namespace ComputerScreen.Classes
    Public Class ModelDepot
        Private Shared _depotInstance As ModelDepot
        ''' <summary>
        ''' Runs once, from Instance. It assigns the Shared unit-of-work factory from objConfig
        ''' connection settings, so GetUnitOfWork works only after the depot exists. It also
        ''' subscribes to password and alert-template change messages, so both caches are discarded
        ''' whenever either model is modified elsewhere.
        ''' </summary>
        Private Sub New()
            _unitOfWorkFactory = New UnitOfWorkFactory(objConfig.WebServerAddress, objConfig.Username, objConfig.Password)
            MessagingService.Register(Of ModelModifiedEventMessage(Of EvvaLin.Data.Models.Password))(Me, Nothing, AddressOf PasswordsModifiedHandler)
            MessagingService.Register(Of ModelModifiedEventMessage(Of AlertTemplate))(Me, Nothing, AddressOf AlertTemplatesModifiedHandler)
        End Sub

        Private ReadOnly Property MessagingService() As IMessagingService
            Get
                Return Global.MireVia.MessagingService.MessagingService.Instance
            End Get
        End Property

        ''' <summary>
        ''' Double-checked locking. The outer Nothing test skips the lock once the depot exists. The
        ''' inner test stops two threads that both saw Nothing from building two depots and
        ''' registering the message handlers twice.
        ''' </summary>
        Public Shared ReadOnly Property Instance() As ModelDepot
            Get
                If _depotInstance Is Nothing Then
                    SyncLock _depotSyncObject
                        If _depotInstance Is Nothing Then
                            _depotInstance = New ModelDepot()
                        End If
                    End SyncLock
                End If
                Return _depotInstance
            End Get
        End Property

        ''' <summary>
        ''' Shared lock used only while the singleton is being created.
        ''' </summary>
        Private Shared _depotSyncObject As New Object()

        Private Shared ReadOnly Property UnitOfWorkFactory() As IUnitOfWorkFactory
            Get
                Return _unitOfWorkFactory
            End Get
        End Property

        ''' <summary>
        ''' Shared, although it is set by the private instance constructor, so it stays Nothing
        ''' until Instance is first read.
        ''' </summary>
        Private Shared _unitOfWorkFactory As IUnitOfWorkFactory

        Private ReadOnly _computersSyncObject As New Object()

        ''' <summary>
        ''' Computer models keyed by ComputerID. In this class entries change only in
        ''' RefreshComputerAsync, and callers get the live dictionary.
        ''' </summary>
        Private ReadOnly _computers As New ConcurrentDictionary(Of Integer, EvvaLin.Data.Access.Models.Computer)

        Public ReadOnly Property Computers() As ConcurrentDictionary(Of Integer, EvvaLin.Data.Access.Models.Computer)
            Get
                Return _computers
            End Get
        End Property

        Private ReadOnly _probeConfigsSyncObject As New Object()
        ''' <summary>
        ''' Probe configurations keyed by ProbeID, kept up to date by RefreshProbeConfigAsync, which
        ''' removes an entry while it reloads it.
        ''' </summary>
        Private ReadOnly _probeConfigs As New ConcurrentDictionary(Of Integer, ProbeConfig)

        Public ReadOnly Property ProbeConfigs() As ConcurrentDictionary(Of Integer, ProbeConfig)
            Get
                Return _probeConfigs
            End Get
        End Property

        Private ReadOnly _masterGroupsSyncObject As New Object()
        Private _masterGroups As IDictionary(Of Integer, MasterGroup)

        ''' <summary>
        ''' Keyed by GroupID. The getter loads every master group on first read, or after
        ''' RefreshMasterGroups has cleared the field. The setter lets callers replace the whole
        ''' map, and repeated GroupIDs make ToDictionary throw.
        ''' </summary>
        Public Property MasterGroups() As IDictionary(Of Integer, MasterGroup)
            Get
                SyncLock _masterGroupsSyncObject
                    If _masterGroups Is Nothing Then
                        _masterGroups = GetUnitOfWork().MasterGroups.GetAll().ToDictionary(Function(m) m.GroupID, Function(m) m)
                    End If
                    Return _masterGroups
                End SyncLock
            End Get
            Set(value As IDictionary(Of Integer, MasterGroup))
                SyncLock _masterGroupsSyncObject
                    _masterGroups = value
                End SyncLock
            End Set
        End Property

        Private ReadOnly _schedulesSyncObject As New Object()
        Private _schedules As IDictionary(Of Integer, ScheduleViewModel)
        ''' <summary>
        ''' Schedule view models keyed by ScheduleID, loaded on first read from every row of the
        ''' schedules table. Assigning Nothing through the setter makes the next read query the
        ''' database again.
        ''' </summary>
        Public Property Schedules() As IDictionary(Of Integer, ScheduleViewModel)
            Set(value As IDictionary(Of Integer, ScheduleViewModel))
                SyncLock _schedulesSyncObject
                    _schedules = value
                End SyncLock
            End Set
            Get
                SyncLock _schedulesSyncObject
                    If _schedules Is Nothing Then
                        _schedules = New Dictionary(Of Integer, ScheduleViewModel)
                        Dim scheduleRows = modMain.objdbfrm.ExecuteDataTableWithNoTimeChange("SELECT * FROM `schedules`", False).Tables(0).Rows
                        For Each row As DataRow In scheduleRows
                            ' Add throws on a repeated ScheduleID, and DirectCast requires the
                            ' column to hold an Integer.
                            _schedules.Add(DirectCast(row("ScheduleID"), Integer), DataRowToScheduleViewModel(row))
                        Next
                    End If
                    Return _schedules
                End SyncLock
            End Get
        End Property

        ''' <summary>
        ''' Turns a stored DateTime into a readable schedule line, reading its parts as schedule
        ''' fields. The month picks one of eight localized labels: 1 is Everyday and 2 to 8 are
        ''' Sunday to Saturday. The clock time is the run time, and Day minus one is the repeat
        ''' interval in hours. For example, month 3, day 5 at 14:30 gives Monday, 2:30PM and 4. The
        ''' month must lie from 1 to 8 to index the label array.
        ''' </summary>
        Private Shared Function GetScheduleString(dateValue As DateTime) As String
            Dim dayString As String = {LocalizationService.Instance.GetString("Global", "Everyday", True), LocalizationService.Instance.GetString("Global", "Sunday", True), LocalizationService.Instance.GetString("Global", "Monday", True), LocalizationService.Instance.GetString("Global", "Tuesday", True), LocalizationService.Instance.GetString("Global", "Wednesday", True), LocalizationService.Instance.GetString("Global", "Thursday", True), LocalizationService.Instance.GetString("Global", "Friday", True), LocalizationService.Instance.GetString("Global", "Saturday", True)}(dateValue.Month - 1)
            Dim timeString As String = dateValue.ToString("h:mmtt")
            ' Despite its name this is an integer count; in the fallback text it fills the "repeat
            ' every N hours" slot.
            Dim dateString As Integer = dateValue.Day - 1

            Dim message = ""
            ' Any exception from looking up or formatting the localized template falls back to a
            ' fixed English sentence with the same three values.
            Try
                message = String.Format(LocalizationService.Instance.GetString("EffectivePolicyTile", "ScheduleMessage", True), dayString, timeString, dateString)
            Catch
                message = String.Format("{0} at {1} repeat every {2} hours", dayString, timeString, dateString)
            End Try
            Return message
        End Function
        ''' <summary>
        ''' Builds a view model from one schedules row. The ID and name are copied directly, and
        ''' each scan-type column, stored as a DateTime, becomes its display string through
        ''' GetScheduleString. Column names must match the table exactly, including NetAnalisys, or
        ''' the Item lookup throws.
        ''' </summary>
        Public Shared Function DataRowToScheduleViewModel(row As DataRow) As ScheduleViewModel
            Dim Schedule = New ScheduleViewModel()

            Schedule.ScheduleId = DirectCast(row("ScheduleID"), Integer)
            Schedule.ScheduleName = DirectCast(row("Name"), String)
            Schedule.HardwareAndSystemInventory = GetScheduleString(DirectCast(row.Item("SystemInv"), DateTime))
            Schedule.DiskAndDefragInventory = GetScheduleString(DirectCast(row.Item("DriveScan"), DateTime))
            Schedule.ProcessAndTasksInventory = GetScheduleString(DirectCast(row.Item("ProcessScan"), DateTime))
            Schedule.StartupScan = GetScheduleString(DirectCast(row.Item("SpywareScan"), DateTime))
            Schedule.SoftwareInventory = GetScheduleString(DirectCast(row.Item("SoftwareInv"), DateTime))
            Schedule.EventScan = GetScheduleString(DirectCast(row.Item("EventScan"), DateTime))
            Schedule.PrinterScan = GetScheduleString(DirectCast(row.Item("PrinterScan"), DateTime))
            Schedule.UpdateConfig = GetScheduleString(DirectCast(row.Item("UpdateConfig"), DateTime))
            Schedule.NetworkAnalysis = GetScheduleString(DirectCast(row.Item("NetAnalisys"), DateTime))
            Schedule.HotfixInventory = GetScheduleString(DirectCast(row.Item("HotFixScan"), DateTime))
            Schedule.ServiceStatusInventory = GetScheduleString(DirectCast(row.Item("ServicesScan"), DateTime))
            Schedule.NetworkTopologyInventory = GetScheduleString(DirectCast(row.Item("NetworkScan"), DateTime))
            Schedule.SystemInfoVirusScannerInventory = GetScheduleString(DirectCast(row.Item("SysInfoScan"), DateTime))

            Return Schedule
        End Function

        Private _templatesSyncObject As New Object()
        Private _templates As IDictionary(Of Integer, DataRow)
        ''' <summary>
        ''' Raw template rows keyed by TemplateID, read from the templates table on first access.
        ''' Callers receive the DataRow objects themselves, not copies made here.
        ''' </summary>
        Public Property Templates() As IDictionary(Of Integer, DataRow)
            Get
                SyncLock _templatesSyncObject
                    If _templates Is Nothing Then
                        Dim query As String = "SELECT * FROM `templates`"
                        _templates = modMain.objdbfrm.ExecuteDataTable(query, False).Tables(0).AsEnumerable().ToDictionary(Function(t) DirectCast(t("TemplateID"), Integer), Function(t) t)
                    End If
                    Return _templates
                End SyncLock
            End Get
            Set(value As IDictionary(Of Integer, DataRow))
                SyncLock _templatesSyncObject
                    _templates = value
                End SyncLock
            End Set
        End Property
        ''' <summary>
        ''' Only drops the cache; the reload happens on the next read of Templates, on the reading
        ''' thread.
        ''' </summary>
        Public Sub RefreshTemplates()
            SyncLock _templatesSyncObject
                _templates = Nothing
            End SyncLock
        End Sub

        Private _customCommandsSyncObject As New Object()
        Private _customCommands As IReadOnlyDictionary(Of Integer, DataRow)
        ''' <summary>
        ''' Read-only view of custom commands keyed by ID, built from the database on first read. It
        ''' uses double-checked locking, so once the map is built, readers skip the lock entirely.
        ''' </summary>
        Public ReadOnly Property CustomCommands As IReadOnlyDictionary(Of Integer, DataRow)
            Get
                If _customCommands Is Nothing Then
                    SyncLock _customCommandsSyncObject
                        If _customCommands Is Nothing Then
                            _customCommands = New ReadOnlyDictionary(Of Integer, DataRow)(GetCustomCommands())
                        End If
                    End SyncLock
                End If
                Return _customCommands
            End Get
        End Property
        ''' <summary>
        ''' With the FeatureBranch setting on, the map is rebuilt at once, from the
        ''' objCache.RSCustomCommands data set, or from the database when getNewData is True. With
        ''' it off, getNewData True reloads from the database now, while False only clears the field
        ''' so the next CustomCommands read reloads it.
        ''' </summary>
        Public Sub RefreshCustomCommands(Optional getNewData As Boolean = False)
            SyncLock _customCommandsSyncObject
                _customCommands = Nothing
                If My.Settings.FeatureBranch Then
                    ' Passing Nothing as cachedData makes GetCustomCommands skip its cache branch
                    ' and query the database.
                    _customCommands = New ReadOnlyDictionary(Of Integer, DataRow)(GetCustomCommands(If(getNewData, Nothing, objCache.RSCustomCommands)))
                ElseIf getNewData Then
                    _customCommands = New ReadOnlyDictionary(Of Integer, DataRow)(GetCustomCommands())
                End If
            End SyncLock
        End Sub

        Private _customMenuCommandsSyncObject As New Object()
        Private _customMenuCommands As IReadOnlyDictionary(Of Integer, DataRow)
        ''' <summary>
        ''' Same lazy, double-checked pattern as CustomCommands, for custom menu entries keyed by
        ''' MenuID; GetCustomMenuCommands keeps only MenuLocation 0.
        ''' </summary>
        Public ReadOnly Property CustomMenuCommands As IReadOnlyDictionary(Of Integer, DataRow)
            Get
                If _customMenuCommands Is Nothing Then
                    SyncLock _customMenuCommandsSyncObject
                        If _customMenuCommands Is Nothing Then
                            _customMenuCommands = New ReadOnlyDictionary(Of Integer, DataRow)(GetCustomMenuCommands())
                        End If
                    End SyncLock
                End If
                Return _customMenuCommands
            End Get
        End Property
        ''' <summary>
        ''' Mirrors RefreshCustomCommands, using objCache.RSCustomMenus as the cached source when
        ''' FeatureBranch is on and getNewData is False.
        ''' </summary>
        Public Sub RefreshCustomMenuCommands(Optional getNewData As Boolean = False)
            SyncLock _customMenuCommandsSyncObject
                _customMenuCommands = Nothing
                If My.Settings.FeatureBranch Then
                    _customMenuCommands = New ReadOnlyDictionary(Of Integer, DataRow)(GetCustomMenuCommands(If(getNewData, Nothing, objCache.RSCustomMenus)))
                ElseIf getNewData Then
                    _customMenuCommands = New ReadOnlyDictionary(Of Integer, DataRow)(GetCustomMenuCommands())
                End If
            End SyncLock

        End Sub

        Private ReadOnly _virusScannersSyncObject As New Object()
        Private _virusScanners As IDictionary(Of Integer, EvvaLin.Data.Models.VirusScanner)
        ''' <summary>
        ''' Virus scanner models keyed by VScanID, loaded once on first read. This class has no
        ''' refresh path for them, so the map lasts as long as the depot.
        ''' </summary>
        Public ReadOnly Property VirusScanners() As IDictionary(Of Integer, EvvaLin.Data.Models.VirusScanner)
            Get
                SyncLock _virusScannersSyncObject
                    If _virusScanners Is Nothing Then
                        _virusScanners = GetUnitOfWork().VirusScanners.GetAll().ToDictionary(Function(v) v.VScanID, Function(v) v)
                    End If
                    Return _virusScanners
                End SyncLock
            End Get
        End Property

        Private _passwordsSyncObject As New Object()
        ''' <summary>
        ''' Two-level cache: client ID, then location ID, mapped to the password list for that pair.
        ''' GetClientLocationPasswords fills inner entries on demand, and PasswordsModifiedHandler
        ''' replaces the whole structure.
        ''' </summary>
        Private _passwords As IDictionary(Of Integer, IDictionary(Of Integer, IEnumerable(Of EvvaLin.Data.Models.Password))) = New Dictionary(Of Integer, IDictionary(Of Integer, IEnumerable(Of EvvaLin.Data.Models.Password)))

        Public Function GetClientLocationPasswords(clientId As Integer, locationId As Integer) As IEnumerable(Of EvvaLin.Data.Models.Password)
            SyncLock _passwordsSyncObject
                ' Location 0 holds a client's passwords that apply to every location. The result
                ' is those plus the ones for the requested location. When locationId is 0, only
                ' the client-wide list is returned.
                Dim allLocations As Integer = 0
                ' For example, client 7 and location 3 on an empty cache loads and stores location
                ' 0 and location 3, then returns both lists joined. A later call for location 5
                ' loads only location 5.
                If Not _passwords.ContainsKey(clientId) Then
                    _passwords.Add(clientId, New Dictionary(Of Integer, IEnumerable(Of EvvaLin.Data.Models.Password)))
                End If
                If Not _passwords(clientId).ContainsKey(allLocations) Then
                    _passwords(clientId).Add(allLocations, GetLocationPasswords(clientId, allLocations))
                End If
                If Not _passwords(clientId).ContainsKey(locationId) Then
                    _passwords(clientId).Add(locationId, GetLocationPasswords(clientId, locationId))
                End If
                If locationId = allLocations Then
                    Return _passwords(clientId)(allLocations)
                End If
                ' Concat is lazy, but its arguments are the two stored lists, so enumerating after
                ' the lock is released still reads those lists even if the handler has swapped in
                ' a new outer dictionary meanwhile.
                Return _passwords(clientId)(allLocations).Concat(_passwords(clientId)(locationId))
            End SyncLock
        End Function

        Private Function GetLocationPasswords(clientId As Integer, locationId As Integer) As IEnumerable(Of EvvaLin.Data.Models.Password)
            ' Filters GetAll by both IDs and materializes the result with ToList, so the cached
            ' value is a fixed list rather than a query run again on each enumeration.
            Return GetUnitOfWork().Passwords.GetAll().Where(Function(p) p.ClientID.Value = clientId AndAlso p.LocationID.Value = locationId).ToList()
        End Function


        Private ReadOnly _alertTemplatesSyncObject As New Object()
        Private _alertTemplates As IDictionary(Of Integer, AlertTemplate)
        ''' <summary>
        ''' Alert templates keyed by AlertActionId and loaded on first read.
        ''' AlertTemplatesModifiedHandler clears the field when a template change message arrives,
        ''' and the setter replaces the whole map.
        ''' </summary>
        Public Property AlertTemplates() As IDictionary(Of Integer, AlertTemplate)
            Get
                SyncLock _alertTemplatesSyncObject
                    If _alertTemplates Is Nothing Then
                        _alertTemplates = GetUnitOfWork().AlertTemplates.GetAll().ToDictionary(Function(a) a.AlertActionId, Function(a) a)
                    End If
                    Return _alertTemplates
                End SyncLock
            End Get
            Set(value As IDictionary(Of Integer, AlertTemplate))
                SyncLock _alertTemplatesSyncObject
                    _alertTemplates = value
                End SyncLock
            End Set
        End Property

        Private ReadOnly _ticketStatusesSyncObject As New Object()
        Private _ticketStatuses As IDictionary(Of Integer, EvvaLin.Data.Models.TicketStatus)
        ''' <summary>
        ''' Loaded once and keyed by TicketStatusID; this class has no refresh path for it.
        ''' </summary>
        Public ReadOnly Property TicketStatuses() As IDictionary(Of Integer, EvvaLin.Data.Models.TicketStatus)
            Get
                SyncLock _ticketStatusesSyncObject
                    If _ticketStatuses Is Nothing Then
                        _ticketStatuses = GetUnitOfWork().TicketStatuses.GetAll().ToDictionary(Function(tS) tS.TicketStatusID, Function(tS) tS)
                    End If
                    Return _ticketStatuses
                End SyncLock
            End Get
        End Property

        Private ReadOnly _ticketPrioritiesSyncObject As New Object()
        Private _ticketPriorities As IDictionary(Of Integer, EvvaLin.Data.Models.TicketPriority)
        ''' <summary>
        ''' Keyed by the Priority value rather than an ID column, so two priorities with the same
        ''' value make ToDictionary throw.
        ''' </summary>
        Public ReadOnly Property TicketPriorities() As IDictionary(Of Integer, EvvaLin.Data.Models.TicketPriority)
            Get
                SyncLock _ticketPrioritiesSyncObject
                    If _ticketPriorities Is Nothing Then
                        _ticketPriorities = GetUnitOfWork().TicketPriorities.GetAll().ToDictionary(Function(tP) tP.Priority, Function(tP) tP)
                    End If
                    Return _ticketPriorities
                End SyncLock
            End Get
        End Property

        Private ReadOnly _usersSyncObject As New Object()
        Private _users As IDictionary(Of Integer, User)
        ''' <summary>
        ''' Users keyed by UserID, loaded on first read and never cleared in this class.
        ''' </summary>
        Public ReadOnly Property Users() As IDictionary(Of Integer, User)
            Get
                SyncLock _usersSyncObject
                    If _users Is Nothing Then
                        _users = GetUnitOfWork().Users.GetAll().ToDictionary(Function(u) u.UserID, Function(u) u)
                    End If
                    Return _users
                End SyncLock
            End Get
        End Property

        Private ReadOnly _customMenusSyncObject As New Object()
        ''' <summary>
        ''' Holds the last menu list built for each CustomMenuLocation. The indexer overwrites the
        ''' entry on every read, and RefreshCustomMenus empties the map.
        ''' </summary>
        Private _customMenus As IDictionary(Of ManagedEnums.CustomMenuLocation, IEnumerable(Of CustomMenuViewModel)) = New Dictionary(Of ManagedEnums.CustomMenuLocation, IEnumerable(Of CustomMenuViewModel))

        ''' <summary>
        ''' Default property, so the depot can be indexed by a menu location. Unlike the other
        ''' caches, it queries the database on every read, then stores and returns the new list
        ''' without checking the stored entry first.
        ''' </summary>
        Default Public ReadOnly Property CustomMenus(ByVal location As ManagedEnums.CustomMenuLocation) As IEnumerable(Of CustomMenuViewModel)
            Get
                SyncLock _customMenusSyncObject
                    Dim menuList = New List(Of CustomMenuViewModel)()
                    Dim result As DataSet
                    Dim factory As EvvaLinConnectionFactory = New EvvaLinConnectionFactory
                    Using sql As IEvvaLinConnection = factory.CreateConnection(objConfig)
                        Dim parameter = New ParameterizedQuery()
                        ' Format "d" writes the enum's numeric value, so the parameter is compared
                        ' against MenuLocation as a number string.
                        parameter.Parameters.Add(New QueryParameter("@location", location.ToString("d")))
                        parameter.Query = "SELECT MenuID, MenuLocation, Name, Filename, Args, GUID FROM CustomMenus WHERE MenuLocation = @location ORDER BY MenuID ASC"
                        result = sql.ExecuteQuery(parameter)
                    End Using

                    ' When IsDataSetPopulated reports no data, the location maps to an empty list
                    ' rather than Nothing.
                    If SqlHelper.IsDataSetPopulated(result) Then
                        For Each Menu As DataRow In result.Tables(0).Rows
                            Dim MenuVM As CustomMenuViewModel = New CustomMenuViewModel With {
                        .MenuID = CInt(Menu("MenuID")),
                        .Location = location,
                        .Name = Menu("Name").ToString(),
                        .Filename = Menu("Filename").ToString(),
                        .Args = Menu("Args").ToString()
                        }
                            ' An empty GUID column maps to Guid.Empty; any other text must parse
                            ' as a GUID, or Guid.Parse throws and the whole read fails.
                            MenuVM.Guid = If(Not String.IsNullOrEmpty(Menu("GUID").ToString()), Guid.Parse(Menu("GUID").ToString()), Guid.Empty)
                            menuList.Add(MenuVM)
                        Next
                    End If
                    _customMenus(location) = menuList

                    Return _customMenus(location)
                End SyncLock
            End Get
        End Property
        ''' <summary>
        ''' Empties the per-location map; because the indexer rebuilds its list on every read, this
        ''' only drops the stored lists.
        ''' </summary>
        Public Sub RefreshCustomMenus()
            SyncLock _customMenusSyncObject
                _customMenus.Clear()
            End SyncLock
        End Sub

        ''' <summary>
        ''' Minimum gap in seconds between non-forced refreshes, for master groups and for each
        ''' computer or probe ID.
        ''' </summary>
        Private Shared ReadOnly Property ThrottleWindow As Integer
            Get
                Return 30 'seconds
            End Get
        End Property

        ''' <summary>
        ''' Starts 30 seconds in the past, so the first non-forced RefreshMasterGroups goes ahead:
        ''' the elapsed time is at least 30, which fails the less-than test.
        ''' </summary>
        Private Property LastMasterGroupRefreshDate As DateTime = DateTime.Now.AddSeconds(-30)

        ''' <summary>
        ''' Clears the master group cache so the next MasterGroups read reloads it. Unless forced, a
        ''' call within 30 seconds of the last clear does nothing. After a clear at 10:00:00, a call
        ''' at 10:00:20 returns early, while one at 10:00:31 clears again.
        ''' </summary>
        Public Sub RefreshMasterGroups(Optional forceRefresh As Boolean = False)
            SyncLock _masterGroupsSyncObject
                If Not forceRefresh Then
                    If DateTime.Now.Subtract(LastMasterGroupRefreshDate).TotalSeconds < ThrottleWindow Then
                        Return
                    End If
                End If
                _masterGroups = Nothing
                LastMasterGroupRefreshDate = DateTime.Now
            End SyncLock
        End Sub

        ''' <summary>
        ''' Creates a new unit of work on each call from the shared factory; the factory is set in
        ''' the constructor, so this depends on Instance having run.
        ''' </summary>
        Private Shared Function GetUnitOfWork() As IUnitOfWork
            Return UnitOfWorkFactory.CreateUnitOfWork()
        End Function

        ''' <summary>
        ''' Time of the last refresh attempt per ComputerID, and on the next line per ProbeID, read
        ''' by the throttle in the refresh methods.
        ''' </summary>
        ReadOnly ComputerRefreshDates As New ConcurrentDictionary(Of Integer, DateTime)
        ReadOnly ProbeRefreshDates As New ConcurrentDictionary(Of Integer, DateTime)

        ''' <summary>
        ''' Replaces the whole password cache instead of clearing it, so every client and location
        ''' is reloaded on its next request. Sequences already returned keep the lists they
        ''' reference.
        ''' </summary>
        Private Sub PasswordsModifiedHandler(message As ModelModifiedEventMessage(Of EvvaLin.Data.Models.Password))
            SyncLock _passwordsSyncObject
                _passwords = New Dictionary(Of Integer, IDictionary(Of Integer, IEnumerable(Of EvvaLin.Data.Models.Password)))
            End SyncLock
        End Sub

        Private Sub AlertTemplatesModifiedHandler(message As ModelModifiedEventMessage(Of AlertTemplate))
            SyncLock _alertTemplatesSyncObject
                _alertTemplates = Nothing
            End SyncLock
        End Sub

        ''' <summary>
        ''' Returns custom commands keyed by ID. When a cached data set with at least one table is
        ''' given, its first table is cut down to the eight command columns and keyed by ID. If that
        ''' throws, for example on a missing column or a repeated ID, the error is logged and the
        ''' database query below runs. Without cache data, it reads commands with ID above 500,
        ''' ordered by name.
        ''' </summary>
        Private Shared Function GetCustomCommands(Optional cachedData As DataSet = Nothing) As Dictionary(Of Integer, DataRow)
            Dim returnValue As New Dictionary(Of Integer, DataRow)
            Try
                If Not cachedData Is Nothing AndAlso
                   cachedData.Tables.Count > 0 Then
                    ' ToTable with False keeps every row, duplicates included; only the set of
                    ' columns is reduced.
                    Return (From x As DataRow In (New System.Data.DataView(cachedData.Tables(0)).ToTable(False, {"ID", "Name", "Command", "Parameters", "Local", "OutPutFile", "AppID", "DataToSend"}).Select())
                            Select x).ToDictionary(Function(x) Convert.ToInt32(x("ID")), Function(x) x)
                End If
            Catch ex As Exception
                LogEvent($"Failed to load Custom Command from cache. Please make sure to Reload the System Cache if the problem persists. Ex:{ex.Message}")
            End Try
            Using result As DataSet = modMain.objdbfrm.ExecuteDataTable("SELECT `ID`, `Name`, `Command`, `Parameters`, `Local`, `OutPutFile`, `AppID`, `DataToSend` FROM `customcommands` WHERE `ID` > 500 ORDER BY `Name`;", False)
                If SqlHelper.IsDataSetPopulated(result) Then
                    For Each commandRow As DataRow In result.Tables(0).Rows
                        ' Add throws on a repeated ID here, and this exception is not caught.
                        returnValue.Add(Convert.ToInt32(commandRow("ID")), commandRow)
                    Next
                End If
            End Using
            Return returnValue
        End Function

        ''' <summary>
        ''' Same flow as GetCustomCommands, for custom menus. Cached rows are narrowed to six
        ''' columns, filtered to MenuLocation 0 and keyed by MenuID. On failure it logs and falls
        ''' back to the database query for location 0.
        ''' </summary>
        Private Shared Function GetCustomMenuCommands(Optional cachedData As DataSet = Nothing) As Dictionary(Of Integer, DataRow)
            Dim returnValue As New Dictionary(Of Integer, DataRow)
            If Not cachedData Is Nothing AndAlso
                    cachedData.Tables.Count > 0 Then
                Try
                    Return (From x As DataRow In (New System.Data.DataView(cachedData.Tables(0)).ToTable(False, {"MenuID", "MenuLocation", "Name", "FileName", "Args", "GUID"}).Select("MenuLocation=0"))
                            Select x).ToDictionary(Function(x) Convert.ToInt32(x("MenuID")), Function(x) x)
                Catch ex As Exception
                    LogEvent($"Failed to load Custom Menu from cache. Please make sure to Reload the System Cache if the problem persists. Ex:{ex.Message}")
                End Try
            End If
            Using result As DataSet = modMain.objdbfrm.ExecuteDataTable("SELECT `MenuID`, `MenuLocation`, `Name`, `FileName`, `Args`, `GUID` FROM `custommenus` WHERE `MenuLocation`=0;", False)
                If SqlHelper.IsDataSetPopulated(result) Then
                    For Each commandRow As DataRow In result.Tables(0).Rows
                        returnValue.Add(Convert.ToInt32(commandRow("MenuID")), commandRow)
                    Next
                End If
            End Using
            Return returnValue
        End Function

        Public Class DependentAttribute : Inherits System.Attribute

        End Class

        ''' <summary>
        ''' Rebuilds the custom command map from an asynchronous query with the same SQL as
        ''' GetCustomCommands, then puts the new read-only map in place with one assignment; no
        ''' cache data set is consulted. An empty result gives an empty map rather than Nothing, so
        ''' the lazy getter does not reload it.
        ''' </summary>
        Public Async Function RefreshCustomCommandsAsync() As Task
            Dim returnValue As New Dictionary(Of Integer, DataRow)
            Using result As DataSet = Await AsyncHelpers.GetDataSetAsync("SELECT `ID`, `Name`, `Command`, `Parameters`, `Local`, `OutPutFile`, `AppID`, `DataToSend` FROM `customcommands` WHERE `ID` > 500 ORDER BY `Name`;")
                If SqlHelper.IsDataSetPopulated(result) Then
                    For Each commandRow As DataRow In result.Tables(0).Rows
                        returnValue.Add(Convert.ToInt32(commandRow("ID")), commandRow)
                    Next
                End If
            End Using
            _customCommands = New ReadOnlyDictionary(Of Integer, DataRow)(returnValue)
        End Function

        ''' <summary>
        ''' Reloads one computer into Computers. Unless forced, an ID refreshed less than 30 seconds
        ''' ago that is still cached returns False without a query. Returns True only when a row was
        ''' found, stored and announced with a model-modified message; a missing row removes any
        ''' cached entry and returns False.
        ''' </summary>
        Public Async Function RefreshComputerAsync(id As Integer, Optional forceRefresh As Boolean = False) As Task(Of Boolean)
            Dim unitOfWork = GetUnitOfWork()
            Dim now = DateTime.Now
            Dim lastRefresh = DateTime.MinValue
            ' TryGetValue runs before the forceRefresh test, so lastRefresh holds the stored time
            ' even on a forced call, and TryUpdate below uses it as its comparison value.
            If ComputerRefreshDates.TryGetValue(id, lastRefresh) AndAlso Not forceRefresh Then
                Dim sinceLast = now.Subtract(lastRefresh)
                If sinceLast.TotalSeconds < ThrottleWindow AndAlso
                    Computers.ContainsKey(id) Then
                    Return False
                End If
            Else
                ' A new ID is seeded with DateTime.MinValue, which equals lastRefresh's initial
                ' value, so the TryUpdate below succeeds. On a forced call for a known ID, this
                ' TryAdd simply fails.
                ComputerRefreshDates.TryAdd(id, DateTime.MinValue)
            End If
            ' Compare-and-set: the time is stamped only if the stored value is still the one read
            ' above. If another thread changed it first, the stamp is left as it is, but the
            ' reload still goes ahead.
            ComputerRefreshDates.TryUpdate(id, now, lastRefresh)
            Dim model As EvvaLin.Data.Access.Models.Computer = Nothing
            model = Await unitOfWork.Computers.GetAll().Where(Function(c) c.ComputerID = id).FirstOrDefaultAsync()
            If model Is Nothing Then
                ' No row for the ID, so any cached computer is dropped; here model serves only as
                ' the out argument.
                Computers.TryRemove(id, model)
            Else
                Computers(id) = model
                MessagingService.Publish(New ModelModifiedEventMessage(Of EvvaLin.Data.Access.Models.Computer)(id, Nothing))
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Same throttle as RefreshComputerAsync, using ProbeRefreshDates and ProbeConfigs. The
        ''' entry is removed before the query and added back only once it is found and enriched, so
        ''' readers see no entry for this ID during the reload or after a failed lookup. Returns
        ''' whether TryAdd stored the new model, which is False if another caller added the ID
        ''' meanwhile.
        ''' </summary>
        Public Async Function RefreshProbeConfigAsync(id As Integer, Optional forceRefresh As Boolean = False) As Task(Of Boolean)
            Dim unitOfWork = GetUnitOfWork()
            Dim now = DateTime.Now
            Dim lastRefresh = DateTime.MinValue
            If ProbeRefreshDates.TryGetValue(id, lastRefresh) AndAlso Not forceRefresh Then
                Dim sinceLast = now.Subtract(lastRefresh)
                If sinceLast.TotalSeconds < ThrottleWindow AndAlso
                    ProbeConfigs.ContainsKey(id) Then
                    Return False
                End If
            Else
                ProbeRefreshDates.TryAdd(id, DateTime.MinValue)
            End If
            ProbeRefreshDates.TryUpdate(id, now, lastRefresh)
            Dim model As ProbeConfig = Nothing
            ProbeConfigs.TryRemove(id, model)
            model = Await unitOfWork.ProbeConfigs.GetAll().Where(Function(p) p.ProbeID = id).FirstOrDefaultAsync()
            If model IsNot Nothing Then
                ' Fills in the SNMP fields from the web API before the model appears in
                ' ProbeConfigs.
                Await GetGen2ProbeInformation(model, g_Permissions.User.UserID, g_Logger)
                Dim added As Boolean = ProbeConfigs.TryAdd(id, model)
                ' Published whether or not TryAdd succeeded.
                MessagingService.Publish(New ModelModifiedEventMessage(Of ProbeConfig)(id, Nothing))
                Return added
            End If
            Return False
        End Function

        ''' <summary>
        ''' Adds SNMP details to a probe model in place. The probe ID is looked up in
        ''' objCache.ComputerLocationID to find its location. That location's probe configuration
        ''' supplies the trap listening port and a ProbeConfigurationId, which is then used to fetch
        ''' the community string list. A step that returns Nothing leaves the remaining fields as
        ''' loaded, and an ID with no location skips both calls.
        ''' </summary>
        Private Async Function GetGen2ProbeInformation(model As ProbeConfig, userId As Integer, logger As ILogger) As Task
            If objCache.ComputerLocationID.ContainsKey(model.ProbeID) Then
                Dim locationId As Integer = objCache.ComputerLocationID(model.ProbeID)
                Dim config = Await GetProbeConfiguration(locationId, userId, logger)
                If config IsNot Nothing Then
                    model.SnmpTrapPort = config.Value(Of Integer)("SnmpTrapServerListeningPort")
                    Dim community = Await GetSNMPCommunityStringAPICall(config.Value(Of Integer)("ProbeConfigurationId"), userId, logger)
                    If community IsNot Nothing Then
                        model.CommunityStrings = community.Value(Of String)("CommunityStringGetList")
                    End If
                End If
            End If
        End Function

        ''' <summary>
        ''' GETs the probe configuration for a location, relative to the HTTP client's base address.
        ''' A non-success status is logged with its numeric code and yields Nothing, as does a body
        ''' that is the JSON literal null. Any other body is parsed as a JSON object, and
        ''' JObject.Parse throws if it is not one.
        ''' </summary>
        Private Async Function GetProbeConfiguration(locationId As Integer, userId As Integer, logger As ILogger) As Task(Of JObject)
            Dim httpClient = IoC.Instance.GetInstance(Of IHttpClient)()
            Dim url As String = $"{httpClient.BaseAddress}/Locations/{locationId}/ProbeConfiguration"
            Dim responseMessage As HttpResponseMessage = Await httpClient.GetAsync(url, Nothing, CancellationToken.None)
            Dim responseContent As HttpContent = responseMessage.Content
            If Not responseMessage.IsSuccessStatusCode Then
                logger.Error($"User ({userId}) could not get probe configuration for location ({locationId}) - {CInt(responseMessage.StatusCode)}")
                Return Nothing
            End If
            Dim responseValue As String = Await responseContent.ReadAsStringAsync()
            If responseValue = "null" Then

                Return Nothing
            End If
            Return JObject.Parse(responseValue)
        End Function

        ''' <summary>
        ''' GETs the SNMP configuration for a probe configuration ID, logging and returning Nothing
        ''' on a non-success status; otherwise the body is parsed as a JSON object.
        ''' </summary>
        Private Async Function GetSNMPCommunityStringAPICall(probeConfigurationId As Integer, userId As Integer, logger As ILogger) As Task(Of JObject)

            Dim httpClient = IoC.Instance.GetInstance(Of IHttpClient)()
            Dim url As String = $"{httpClient.BaseAddress}/probeconfiguration/{probeConfigurationId}/snmpconfiguration"
            Dim responseMessage As HttpResponseMessage = Await httpClient.GetAsync(url, Nothing, CancellationToken.None)
            Dim responseContent As HttpContent = responseMessage.Content
            If Not responseMessage.IsSuccessStatusCode Then
                logger.Error($"User ({userId}) could not get SNMP configuration for probe configuration ({probeConfigurationId}) - {CInt(responseMessage.StatusCode)}")
                Return Nothing
            End If
            Dim responseValue As String = Await responseContent.ReadAsStringAsync()
            Return JObject.Parse(responseValue)
        End Function
    End Class

End Namespace
