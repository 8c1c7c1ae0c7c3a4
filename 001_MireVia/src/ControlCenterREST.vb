' Implements the control-center data-access interface by making REST calls through repositories
' that all share one injected HTTP client. The constructor builds every repository and the shared
' query, update and delete options; the properties then hand out those repositories, several cast
' to their concrete REST types. Query methods turn ids into condition strings such as "client.id
' eq 7" and block on the repository tasks with Result or Wait. Most of them catch any failure, log
' it through modMain.g_Logger, and return an empty sequence, or for counts a count taken from
' modMain.objCache. Location reads pass through the injected RepositoryAccessCached, while client,
' computer and group reads call their repositories directly.
Imports EvvaLin.Models
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Interfaces
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST
Imports EvvaLin.RepositoryAccess
Imports System.Data.SqlClient
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports MireVia.ControlCenter.DAL.InfiniteScrolling
Imports MireVia.ControlCenter.DAL.InfiniteScrolling.Helpers
Imports EvvaLin.Repositories.Interfaces
Imports EvvaLin.Repositories.Sorting

''' <summary>
''' Control Center Repository which communicates with Web Rest API over Http. It is using LT Repository
''' library to communicate with WEB-API. LT repository library will execute actual Http requests
''' </summary>
Partial Public Class ControlCenterREST
    Implements IControlCenterDAL
    ''' <summary>
    ''' Used as the PageSize of the shared query options. The same value appears as a literal page
    ''' size in the id-only and expanded queries further down.
    ''' </summary>
    Private Const MaxPageSize As Integer = -1
    ''' <summary>
    ''' The one HTTP client behind every repository here. Some repositories get it through the
    ''' factory and others get it directly in the constructor.
    ''' </summary>
    Private ReadOnly _automateHttpClient As HttpClients.IHttpClient
    ''' <summary>
    ''' Factory which will create instances of repositories
    ''' </summary>
    Private ReadOnly _factory As IRepositoryFactory
    ''' <summary>
    ''' Options how to query any entity which supports paging
    ''' </summary>
    Private ReadOnly _genericQueryOptions As RepositoryQueryOptions
    ''' <summary>
    ''' Options how to update a given record
    ''' </summary>
    Private ReadOnly _genericUpdateOptions As RepositoryUpdateOptions
    ''' <summary>
    ''' Options how to delete a given record
    ''' </summary>
    Private ReadOnly _deleteQueryOptions As RepositoryDeleteOptions

    ''' <summary>
    ''' Read from the messaging singleton when the instance is created, so every ControlCenterREST
    ''' holds the same service object.
    ''' </summary>
    Private _messagingService As IMessagingService = MessagingService.MessagingService.Instance

    ''' <summary>
    ''' These are set in the constructor. The typed properties below cast several of them to
    ''' concrete REST repository types.
    ''' </summary>
    Private _locationRepo As IRepository(Of Location)
    Private _clientRepo As IRepository(Of Client)
    Private _computerRepo As IRepository(Of Computer)
    Private _networkDeviceRepo As IRepository(Of NetworkDevice)
    Private _contactsRepo As IRepository(Of Contact)
    Private _systemContactRepo As SystemContactRepository
    Private _retiredAssetRepo As IRepository(Of RetiredAsset)
    Private _groupNetworkDeviceRepo As IRepository(Of GroupNetworkDevice)
    Private _groupContactRepo As IRepository(Of GroupContact)
    Private _groupComputerRepo As IRepository(Of GroupComputer)
    Private _groupRepo As IRepository(Of Group)
    Private _userRepo As IRepository(Of User)
    Private _userAvatarRepo As UserAvatarRepository
    Private _userFolderRepo As IRepository(Of UserFolder)
    Private _userSettingsRepo As IRepository(Of UserSetting)
    Private _scheduleRepo As IRepository(Of RemoteAgentSchedule)
    Private _scriptFolderRepo As IRepository(Of ScriptFolder)
    Private _scriptRepo As IRepository(Of Script)
    Private _dataviewFolderRepo As IRepository(Of DataViewFolder)
    Private _dataviewRepo As IRepository(Of DataView)
    Private _searchFolderRepo As IRepository(Of SearchFolder)
    Private _searchRepo As IRepository(Of Search)
    Private _remoteAgentTemplateRepo As IRepository(Of RemoteAgentTemplate)
    Private _featureFlagRepo As IFeatureFlagsRepository
    Private _UserClassWebExtensionViewModelRepo As IUserClassWebExtensionRepository
    ''' <summary>
    ''' Supplied by the caller and shared with it, so clearing an entity here also clears it for
    ''' every other holder of the same cache.
    ''' </summary>
    Private _repoCache As RepositoryAccessCached

    Private count As Integer = 0


    ''' <summary>
    ''' Most repositories come from factory.Create. The SystemContact, UserAvatar, FeatureFlag and
    ''' UserClassWebExtension repositories are constructed directly from the same HTTP client.
    ''' </summary>
    Public Sub New(ByVal repoAccessCache As RepositoryAccessCached, ByVal automateHttpClient As HttpClients.IHttpClient)

        _automateHttpClient = automateHttpClient
        _factory = New RepositoryFactory(_automateHttpClient)

        _locationRepo = _factory.Create(Of Location)()
        _clientRepo = _factory.Create(Of Client)()
        _computerRepo = _factory.Create(Of Computer)()
        _networkDeviceRepo = _factory.Create(Of NetworkDevice)()
        _groupRepo = _factory.Create(Of Group)()
        _contactsRepo = _factory.Create(Of Contact)()
        _systemContactRepo = New SystemContactRepository(_automateHttpClient)
        _retiredAssetRepo = _factory.Create(Of RetiredAsset)()
        _groupNetworkDeviceRepo = _factory.Create(Of GroupNetworkDevice)()
        _groupContactRepo = _factory.Create(Of GroupContact)()
        _groupComputerRepo = _factory.Create(Of GroupComputer)()
        _userRepo = _factory.Create(Of User)()
        _userAvatarRepo = New UserAvatarRepository(_automateHttpClient)
        _userFolderRepo = _factory.Create(Of UserFolder)()
        _userSettingsRepo = _factory.Create(Of UserSetting)()
        _scheduleRepo = _factory.Create(Of RemoteAgentSchedule)()
        _scriptFolderRepo = _factory.Create(Of ScriptFolder)()
        _scriptRepo = _factory.Create(Of Script)()
        _dataviewFolderRepo = _factory.Create(Of DataViewFolder)()
        _dataviewRepo = _factory.Create(Of DataView)()
        _searchFolderRepo = _factory.Create(Of SearchFolder)()
        _searchRepo = _factory.Create(Of Search)()
        _remoteAgentTemplateRepo = _factory.Create(Of RemoteAgentTemplate)()
        _featureFlagRepo = New FeatureFlagRepository(_automateHttpClient)

        ' These option objects are built once and reused by every method that passes them.
        ' Changing one of them, for example its PageSize, changes every query that uses it.
        _genericQueryOptions = New RepositoryQueryOptions() With {.PageSize = MaxPageSize}
        _genericUpdateOptions = New RepositoryUpdateOptions()
        _deleteQueryOptions = New RepositoryDeleteOptions()
        _UserClassWebExtensionViewModelRepo = New UserClassWebExtensionRepository(_automateHttpClient)
        _repoCache = repoAccessCache
    End Sub

    Private ReadOnly Property MessageService As IMessagingService
        Get
            Return _messagingService
        End Get
    End Property

    Private ReadOnly Property Filename As String
        Get
            Return "ControlCenterREST"
        End Get
    End Property

    Public ReadOnly Property LocationRepository As IRepository(Of Location)
        Get
            Return _locationRepo
        End Get
    End Property

    Public ReadOnly Property ClientRepository As IRepository(Of Client)
        Get
            Return _clientRepo
        End Get
    End Property

    ''' <summary>
    ''' This DirectCast throws InvalidCastException if the factory returned another IRepository(Of
    ''' Computer) implementation. The methods below go through this typed property for GetByIds,
    ''' GetById and GetAll.
    ''' </summary>
    Public ReadOnly Property ComputerRepository As EvvaLin.Repositories.REST.ComputerRepository
        Get
            Return DirectCast(_computerRepo, EvvaLin.Repositories.REST.ComputerRepository)
        End Get
    End Property

    Public ReadOnly Property NetworkDeviceRepository As IRepository(Of NetworkDevice)
        Get
            Return _networkDeviceRepo
        End Get
    End Property

    Public ReadOnly Property ContactsRepo As IRepository(Of Contact)
        Get
            Return _contactsRepo
        End Get
    End Property

    Public ReadOnly Property SystemContactRepo As SystemContactRepository
        Get
            Return _systemContactRepo
        End Get
    End Property

    Public ReadOnly Property RetiredAssetsRepo As IRepository(Of RetiredAsset)
        Get
            Return _retiredAssetRepo
        End Get
    End Property

    Public ReadOnly Property GroupNetworkDeviceRepository As IRepository(Of GroupNetworkDevice)
        Get
            Return _groupNetworkDeviceRepo
        End Get
    End Property

    Public ReadOnly Property GroupContactRepository As IRepository(Of GroupContact)
        Get
            Return _groupContactRepo
        End Get
    End Property

    ''' <summary>
    ''' This is cast on every access, like the other typed properties. The cast only succeeds while
    ''' the factory yields the concrete REST class.
    ''' </summary>
    Public ReadOnly Property GroupComputerRepository As EvvaLin.Repositories.REST.GroupComputerRepository
        Get
            Return DirectCast(_groupComputerRepo, EvvaLin.Repositories.REST.GroupComputerRepository)
        End Get
    End Property

    ''' <summary>
    ''' The group lookups below, both sync and async, are made through this typed repository.
    ''' </summary>
    Public ReadOnly Property GroupRepository As EvvaLin.Repositories.REST.GroupRepository
        Get
            Return DirectCast(_groupRepo, EvvaLin.Repositories.REST.GroupRepository)
        End Get
    End Property

    Public ReadOnly Property UserRepo As UserRepository
        Get
            Return DirectCast(_userRepo, UserRepository)
        End Get
    End Property

    Public ReadOnly Property UserAvatarRepo As UserAvatarRepository
        Get
            Return _userAvatarRepo
        End Get
    End Property

    Public ReadOnly Property UserFolderRepo As UserFolderRepository
        Get
            Return DirectCast(_userFolderRepo, UserFolderRepository)
        End Get
    End Property

    Public ReadOnly Property UserSettingsRepo As UserSettingRepository
        Get
            Return DirectCast(_userSettingsRepo, UserSettingRepository)
        End Get
    End Property

    Public ReadOnly Property ScheduleRepo As RemoteAgentScheduleRepository
        Get
            Return DirectCast(_scheduleRepo, RemoteAgentScheduleRepository)
        End Get
    End Property

    Public ReadOnly Property ScriptFolderRepo As ScriptFolderRepository
        Get
            Return DirectCast(_scriptFolderRepo, ScriptFolderRepository)
        End Get
    End Property

    Public ReadOnly Property ScriptRepo As ScriptRepository
        Get
            Return DirectCast(_scriptRepo, ScriptRepository)
        End Get
    End Property

    Public ReadOnly Property DataviewFolderRepo As DataViewFolderRepository
        Get
            Return DirectCast(_dataviewFolderRepo, DataViewFolderRepository)
        End Get
    End Property

    Public ReadOnly Property DataviewRepo As DataViewRepository
        Get
            Return DirectCast(_dataviewRepo, DataViewRepository)
        End Get
    End Property

    Public ReadOnly Property SearchFolderRepo As SearchFolderRepository
        Get
            Return DirectCast(_searchFolderRepo, SearchFolderRepository)
        End Get
    End Property

    Public ReadOnly Property SearchRepo As SearchRepository
        Get
            Return DirectCast(_searchRepo, SearchRepository)
        End Get
    End Property

    Public ReadOnly Property RemoteAgentTemplateRepo As IRepository(Of RemoteAgentTemplate)
        Get
            Return _remoteAgentTemplateRepo
        End Get
    End Property

    Public ReadOnly Property FeatureFlagRepo As IFeatureFlagsRepository
        Get
            Return _featureFlagRepo
        End Get
    End Property

    Public ReadOnly Property UserClassWebExtensionViewModelRepo As IUserClassWebExtensionRepository
        Get
            Return _UserClassWebExtensionViewModelRepo
        End Get
    End Property

    Public ReadOnly Property RepoCache As RepositoryAccessCached
        Get
            Return _repoCache
        End Get
    End Property


#Region " Client Repo "

    ''' <summary>
    ''' Clears the Location entries of the shared cache before reading through it. After a failure
    ''' the caller gets an empty sequence and a logged error, not an exception.
    ''' </summary>
    Public Function GetAllLocations() As IEnumerable(Of Location) Implements IControlCenterDAL.GetAllLocations
        Try
            _repoCache.ClearCacheEntity(Of Location)()
            ' Result blocks the calling thread. A faulted task surfaces as an AggregateException,
            ' which the Catch below handles.
            Return _repoCache.GetAllAsync(Of Location)(_genericQueryOptions).Result
        Catch ex As Exception
            modMain.g_Logger.LogEvent("Unable to perform GetAllLocations with REST-API call. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
            Return Enumerable.Empty(Of Location)()
        End Try
    End Function

    Public Function GetAllLocationsCount() As Integer Implements IControlCenterDAL.GetAllLocationsCount
        Try
            ' The request is made here rather than through GetAllLocations, so a failed
            ' request reaches the Catch below and the cache is used instead.
            _repoCache.ClearCacheEntity(Of Location)()
            Return _repoCache.GetAllAsync(Of Location)(_genericQueryOptions).Result.Count()
        Catch ex As Exception
            modMain.g_Logger.LogEvent("Unable to perform GetAllLocationsCount with REST-API call. Reverting to cache. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
            ' The fallback reads the global cache, not _repoCache. It returns 0 when that list was
            ' never filled.
            If modMain.objCache.Locations Is Nothing Then
                Return 0
            End If
            Return modMain.objCache.Locations.Count
        End Try
    End Function

    ''' <summary>
    ''' Unlike GetAllLocations, this does not clear the cache first. With clientId 7 the condition
    ''' sent is "client.id eq 7". On failure it returns an empty sequence.
    ''' </summary>
    Public Function GetLocationsForClient(clientId As Integer) As IEnumerable(Of Location) Implements IControlCenterDAL.GetLocationsForClient
        Try
            Dim opts As New RepositoryQueryOptions()
            opts.Condition = EvvaLin.Repositories.Expression.Create(String.Format("client.id eq {0}", clientId))
            Return _repoCache.GetAllAsync(Of Location)(opts).Result
        Catch ex As Exception
            modMain.g_Logger.LogEvent("Unable to perform GetLocationsForClient with REST-API call. Reverting to cache. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
            Return Enumerable.Empty(Of Location)()
        End Try
    End Function

    ''' <summary>
    ''' Reads through GetAllCached instead of GetAllAsync and uses no query options. Any error gives
    ''' an empty sequence.
    ''' </summary>
    Public Function GetAllLocationsCache() As IEnumerable(Of Location) Implements IControlCenterDAL.GetAllLocationsCache
        Try
            Return _repoCache.GetAllCached(Of Location)()
        Catch ex As Exception
            modMain.g_Logger.LogEvent(String.Format("Error in GetAllLocationsCache: {0}", ex.Message), EventLogEntryType.Error, 1, False)
            Return Enumerable.Empty(Of Location)()
        End Try
    End Function

    ''' <summary>
    ''' Goes to the client repository directly, bypassing _repoCache. It uses the shared options
    ''' with their MaxPageSize page size.
    ''' </summary>
    Public Function GetAllClients() As IEnumerable(Of Client) Implements IControlCenterDAL.GetAllClients
        Try
            Return _clientRepo.GetAllAsync(_genericQueryOptions).Result
        Catch ex As Exception
            modMain.g_Logger.LogEvent("Unable to perform GetAllClients with REST-API call. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
            Return Enumerable.Empty(Of Client)()
        End Try
    End Function

    Public Function GetAllClientsCache() As IEnumerable(Of Client) Implements IControlCenterDAL.GetAllClientsCache
        Try
            Return _repoCache.GetAllCached(Of Client)()
        Catch ex As Exception
            modMain.g_Logger.LogEvent(String.Format("Error in GetAllClientsCache: {0}", ex.Message), EventLogEntryType.Error, 1, False)
            Return Enumerable.Empty(Of Client)()
        End Try
    End Function

    ''' <summary>
    ''' On failure, the count falls back to modMain.objCache.Clients, or to 0 when that list is
    ''' Nothing.
    ''' </summary>
    Public Function GetAllClientsCount() As Integer Implements IControlCenterDAL.GetAllClientsCount
        Try
            Return _clientRepo.GetAllAsync(_genericQueryOptions).Result.Count()
        Catch ex As Exception
            modMain.g_Logger.LogEvent("Unable to perform GetAllClientsCount with REST-API call. Reverting to cache data. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
            If modMain.objCache.Clients Is Nothing Then
                Return 0
            End If
            Return modMain.objCache.Clients.Count
        End Try
    End Function

#End Region

#Region " Computers "

    ''' <summary>
    ''' Requests pages of 50, each with the full id list and a page number, and appends them in page
    ''' order. For example, 120 ids give Ceiling(2.4) = 3 pages: 1, 2 and 3. An empty list gives 0
    ''' pages and an empty result. There is no Try, so repository errors reach the caller.
    ''' </summary>
    Public Function GetComputersByIds(ByVal ids As IEnumerable(Of String)) As IEnumerable(Of EvvaLin.Models.Computer) Implements IControlCenterDAL.GetComputersByIds
        Dim options As New EvvaLin.Repositories.RepositoryQueryOptions With {.PageSize = 50}

        Dim computers As New List(Of EvvaLin.Models.Computer)
        Dim pageCount = CInt(Math.Ceiling(ids.Count() / 50.0))
        For i As Integer = 1 To pageCount
            options.Page = i
            computers.AddRange(ComputerRepository.GetByIds(ids, options))
        Next
        Return computers
    End Function

    Public Function GetComputersForClient(clientId As Integer) As IEnumerable(Of ComputerModel) Implements IControlCenterDAL.GetComputersForClient
        Try
            Dim opts As New RepositoryQueryOptions()
            opts.Condition = EvvaLin.Repositories.Expression.Create(String.Format("client.id eq {0}", clientId))
            ' Select is deferred, so each ComputerModel is built when the caller enumerates, after
            ' this Try has already returned.
            Return _computerRepo.GetAllAsync(opts).Result.Select(Function(c) New ComputerModel(c))
        Catch ex As Exception
            modMain.g_Logger.LogEvent(String.Format("Unable to perform GetComputersForClient for client {0} with REST-API call. Message: {1}", clientId, ex.Message), EventLogEntryType.Error)
            Return Enumerable.Empty(Of ComputerModel)()
        End Try
    End Function

    Public Function GetComputersForClientCount(clientId As Integer) As Integer Implements IControlCenterDAL.GetComputersForClientCount
        ' Counting enumerates the whole projection, building a ComputerModel for every computer. A
        ' failed request yields 0 because the empty fallback is counted.
        Return GetComputersForClient(clientId).Count
    End Function

    Public Function GetComputersForLocation(locationId As Integer) As IEnumerable(Of ComputerModel) Implements IControlCenterDAL.GetComputersForLocation
        Try
            Dim opts As New RepositoryQueryOptions()
            ' This is the same shape as the client filter, but it matches on location.id instead.
            opts.Condition = EvvaLin.Repositories.Expression.Create(String.Format("location.id eq {0}", locationId))
            Return _computerRepo.GetAllAsync(opts).Result.Select(Function(c) New ComputerModel(c))
        Catch ex As Exception
            modMain.g_Logger.LogEvent(String.Format("Unable to perform GetComputersForLocation for location {0} with REST-API call. Message: {1}", locationId, ex.Message), EventLogEntryType.Error)
            Return Enumerable.Empty(Of ComputerModel)()
        End Try
    End Function

    Public Function GetComputersForLocationCount(locationId As Integer) As Integer Implements IControlCenterDAL.GetComputersForLocationCount
        Return GetComputersForLocation(locationId).Count
    End Function

    Public Function GetComputersForGroup(groupId As Integer) As IEnumerable(Of ComputerModel) Implements IControlCenterDAL.GetComputersForGroup
        Try
            Dim opts As New RepositoryQueryOptions()

            ' Fetches the group itself with its Computers relation expanded. The expansion is
            ' limited to the Computers field, so the computers arrive inside the group object.
            Dim expandOpts As New RepositoryQueryOptions() With {.IncludedFields = {"Computers"}.ToList()}
            opts.Expands.Add("Computers", expandOpts)

            Dim result = GroupRepository.GetByIdAsync(groupId.ToString(), opts)

            ' If the group lookup yields Nothing, reading Computers throws inside the Try and the
            ' method returns an empty sequence.
            Return result.Result.Computers.Select(Function(c) New ComputerModel(c))
        Catch ex As Exception
            modMain.g_Logger.LogEvent(String.Format("Unable to perform GetComputersForGroup with REST-API call. Message: {0}", ex.Message), EventLogEntryType.Error)
            Return Enumerable.Empty(Of ComputerModel)()
        End Try
    End Function

    Public Function GetAllComputerIdsForGroupId(groupId As Integer) As List(Of Integer) Implements IControlCenterDAL.GetAllComputerIdsForGroupId
        Try
            Dim opts As New RepositoryQueryOptions()

            ' Unlike GetComputersForGroup, this sets the expansion's page size to the same value
            ' as MaxPageSize and uses the synchronous GetById.
            Dim expandOpts As New RepositoryQueryOptions() With {.IncludedFields = {"Computers"}.ToList, .PageSize = -1}
            opts.Expands.Add("Computers", expandOpts)


            Dim result = GroupRepository.GetById(groupId.ToString(), opts)
            ' ToList forces the parse inside the Try. A non-numeric Id throws FormatException
            ' there, which is logged, and the method returns an empty list.
            Return result.Computers.Select(Function(c) Integer.Parse(c.Id)).ToList
        Catch ex As Exception
            modMain.g_Logger.LogEvent(String.Format("Unable to perform GetComputerIdsForGroupId with REST-API call. Message: {0}", ex.Message), EventLogEntryType.Error)
            Return New List(Of Integer)
        End Try

    End Function

    Public Function GetComputersForGroupAsync(groupId As Integer) As Task(Of IEnumerable(Of ComputerModel)) Implements IControlCenterDAL.GetComputersForGroupAsync
        Throw New System.NotImplementedException("Not Implemented.")
    End Function

    ''' <summary>
    ''' Amount of computers which are part of the given group
    ''' </summary>
    Public Function GetComputersForGroupCount(groupId As Integer) As Integer Implements IControlCenterDAL.GetComputersForGroupCount
        ' Blocks on the async variant with Result. There is no Try here, so a failure reaches the
        ' caller wrapped in an AggregateException.
        Return GetComputersForGroupCountAsync(groupId).Result
    End Function

#End Region

    Public Function GetContactsForGroup(groupId As Integer) As IEnumerable(Of ContactModel) Implements IControlCenterDAL.GetContactsForGroup
        Throw New System.NotImplementedException("Not Implemented.")
    End Function

    ''' <summary>
    ''' Asks only for the id field to keep the response small. A non-Nothing result counts as
    ''' existing. Exceptions from the request are not caught.
    ''' </summary>
    Public Function DoesComputerExist(computerId As Integer) As Boolean Implements IControlCenterDAL.DoesComputerExist
        Dim options As New RepositoryQueryOptions()
        options.IncludeField("id")
        Dim result As EvvaLin.Models.Computer = ComputerRepository.GetById(computerId.ToString(), options)
        Return result IsNot Nothing
    End Function

    Public Function DoesComputerExistAsync(computerId As Integer) As Task(Of Boolean) Implements IControlCenterDAL.DoesComputerExistAsync
        ' Runs the synchronous check on the calling thread and wraps its answer in an
        ' already-completed task.
        Return Task.FromResult(DoesComputerExist(computerId))
    End Function

#Region "Execute Actions On All Assets"
    ''' <summary>
    ''' Filters on client.id with the page size also used by MaxPageSize and asks for the id field
    ''' only. Each string Id is then converted with Convert.ToInt32. Errors propagate to the caller.
    ''' </summary>
    Public Function GetAllComputerIdsForClientId(clientId As Integer) As List(Of Integer) Implements IControlCenterDAL.GetAllComputerIdsForClientId
        Dim options = New RepositoryQueryOptions With {
              .Condition = EvvaLin.Repositories.Expression.Create("client.id eq {0}", clientId),
              .PageSize = -1} _
            .Include("id")
        Dim allComputerIds As IEnumerable(Of EvvaLin.Models.Computer) = ComputerRepository.GetAll(options)
        Return New List(Of Integer)(allComputerIds.Select(Function(c) Convert.ToInt32(c.Id)))
    End Function
    ''' <summary>
    ''' This mirrors the client version, matching on location.id instead.
    ''' </summary>
    Public Function GetAllComputerIdsForLocationId(locationId As Integer) As List(Of Integer) Implements IControlCenterDAL.GetAllComputerIdsForLocationId
        Dim options = New RepositoryQueryOptions With {
              .Condition = EvvaLin.Repositories.Expression.Create("location.id eq {0}", locationId),
              .PageSize = -1} _
            .Include("id")
        Dim allComputerIds As IEnumerable(Of EvvaLin.Models.Computer) = ComputerRepository.GetAll(options)
        Return New List(Of Integer)(allComputerIds.Select(Function(c) Convert.ToInt32(c.Id)))
    End Function
#End Region

#Region "Computer View - Execute Actions On Selected Assets"
    Public Sub DeleteNetworkDevices(ids As IEnumerable(Of Integer)) Implements IControlCenterDAL.DeleteNetworkDevices
        ' Wait blocks until the async delete finishes. Any failure is rethrown as an
        ' AggregateException.
        DeleteNetworkDevicesAsync(ids).Wait()
    End Sub
#End Region

    ''' <summary>
    ''' Get all objects as a collection.  Does not support paging.
    ''' </summary>
    Public Function GetAllNetworkDevices() As IEnumerable(Of NetworkDeviceModel) Implements IControlCenterDAL.GetAllNetworkDevices
        ' Blocks on the async variant with Result, so it holds the calling thread for the whole
        ' request.
        Return GetAllNetworkDevicesAsync().Result
    End Function
    Public Function GetAllNetworkDevicesCount() As Integer Implements IControlCenterDAL.GetAllNetworkDevicesCount
        ' Blocks the same way. A failed count surfaces as an AggregateException, not as 0.
        Return GetAllNetworkDevicesCountAsync().Result
    End Function

End Class
