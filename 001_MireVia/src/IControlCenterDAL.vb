' Declares the data-access surface for the control center: users and their folders, favorites,
' appearance and settings, data views, groups, saved searches, clients, locations, computers,
' retired assets, network devices, audit logging, scripts, contacts, feature flags and user-class
' claims. Most areas pair a blocking method with an Async twin that returns a Task of the same
' result. Count methods give totals separately from the lists. For several entity sets, a Cache
' method returns a plain IEnumerable without a Task. Ids are Int32 in most methods, but several
' repository-style calls, such as DeleteUserAsync, PatchScriptAsync and the group link methods,
' take string ids.
Imports EvvaLin.Repositories
Imports EvvaLin.Models
Imports EvvaLin.Models.TemporaryApiContracts.WebExtensions

Public Interface IControlCenterDAL
#Region "Users"

    ''' <summary>
    ''' GetAllUsers returns the whole set and GetUsersForFolder one folder's users; each has a
    ''' matching Count method returning an Int32, so a total can be asked for separately from the
    ''' list.
    ''' </summary>
    Function GetAllUsers() As IEnumerable(Of User)
    Function GetAllUsersCount() As Int32
    Function GetUsersForFolder(folderId As Int32) As IEnumerable(Of User)
    Function GetUserCountForFolder(folderId As Int32) As Int32


    ' Repository implementations
    Function GetAllUsersAsync() As Task(Of IEnumerable(Of User))
    Function GetAllUsersCountAsync() As Task(Of Int32)
    ''' <summary>
    ''' Takes user ids as strings, unlike the Int32 folder ids used by the folder queries.
    ''' </summary>
    Function GetAllUsersByIdsAsync(ids As IEnumerable(Of String)) As Task(Of IEnumerable(Of User))
    ''' <summary>
    ''' Create and Update each hand back a User from the Task, while DeleteUserAsync reports only a
    ''' Boolean.
    ''' </summary>
    Function CreateUserAsync(model As User) As Task(Of User)
    Function UpdateUserAsync(model As User) As Task(Of User)
    Function DeleteUserAsync(id As String) As Task(Of Boolean)
    ''' <summary>
    ''' Applies a sequence of RepositoryPatchOperation entries to the user with the given string id
    ''' and returns a User.
    ''' </summary>
    Function PatchUserAsync(id As String, patchOperations As IEnumerable(Of RepositoryPatchOperation)) As Task(Of User)

    ' Non repository implementations
    Function GetUsersForFolderAsync(folderId As Int32) As Task(Of IEnumerable(Of User))
    Function GetUserCountForFolderAsync(folderId As Int32) As Task(Of Int32)

#End Region

#Region " UserFolder "

    ''' <summary>
    ''' Only the plain folder listing is blocking; create, update and delete for user folders are
    ''' declared solely as Async methods.
    ''' </summary>
    Function GetAllUserFolders() As IEnumerable(Of UserFolder)

    ' Repository implementations
    Function GetAllUserFoldersAsync() As Task(Of IEnumerable(Of UserFolder))
    ''' <summary>
    ''' Returns an IEnumerable directly rather than a Task, so it can be read without awaiting; the
    ''' same Cache form recurs for groups, search folders, clients, locations, script folders,
    ''' scripts, data-view folders and data views.
    ''' </summary>
    Function GetAllUserFoldersCache() As IEnumerable(Of UserFolder)
    Function UpdateUserFolderAsync(model As UserFolder) As Task(Of UserFolder)
    Function CreateUserFolderAsync(model As UserFolder) As Task(Of UserFolder)
    ''' <summary>
    ''' Folder deletion takes a string id and reports the outcome as a Boolean.
    ''' </summary>
    Function DeleteUserFolderAsync(id As String) As Task(Of Boolean)

#End Region

#Region "User Favorites"
    ''' <summary>
    ''' Favorites are passed and returned as a List of FavoriteCategoryItem for each Int32 user id.
    ''' </summary>
    Sub SaveUserFavorites(userId As Int32, favorites As List(Of MireVia.ControlCenter.Classes.FavoriteCategoryItem))
    Sub SaveUserFavoritesAsync(userId As Int32, favorites As List(Of MireVia.ControlCenter.Classes.FavoriteCategoryItem))
    Function GetUserFavorites(userId As Int32) As List(Of MireVia.ControlCenter.Classes.FavoriteCategoryItem)
    Function GetUserFavoritesAsync(userId As Int32) As Task(Of List(Of MireVia.ControlCenter.Classes.FavoriteCategoryItem))
#End Region

#Region "Appearance"
    ''' <summary>
    ''' The avatar comes back as a raw byte array; SaveUserAvatar takes the bytes together with a
    ''' file name and a path.
    ''' </summary>
    Function GetUserAvatar(userId As Int32) As Byte()
    Sub SaveUserAvatar(userId As Int32, argFileName As String, argPath As String, fileData() As Byte)
    ''' <summary>
    ''' Themes are identified by an Int32 theme id for each user.
    ''' </summary>
    Function GetUserTheme(userId As Int32) As Int32
    Sub SaveUserTheme(userId As Int32, themeId As Int32)
#End Region

#Region "User Settings"
    ''' <summary>
    ''' Each user setting is a Boolean with a Get and Save pair keyed by the Int32 user id; this
    ''' region declares no Async variants.
    ''' </summary>
    Function GetUserContextSwitching(userId As Int32) As Boolean
    Sub SaveUserContextSwitching(userId As Int32, enabled As Boolean)

    Function GetUserLaunchCommandConsole(userId As Int32) As Boolean
    Sub SaveUserLaunchCommandConsole(userId As Int32, enabled As Boolean)

#End Region

#Region "DataViews"
    ''' <summary>
    ''' Each data-view kind (heads-up displays, custom commands, schedules and agent templates)
    ''' offers a full-list getter in blocking and Async form and a delete by Int32 id.
    ''' </summary>
    Function GetHeadsUpDisplays() As List(Of MireVia.ControlCenter.ViewModels.Dataviews.HeadsUpDisplay)
    Function GetHeadsUpDisplaysAsync() As Task(Of List(Of MireVia.ControlCenter.ViewModels.Dataviews.HeadsUpDisplay))
    Sub DeleteHeadsUpDisplay(id As Int32)
    Sub DeleteHeadsUpDisplayAsync(id As Int32)

    Function GetCustomCommands() As List(Of MireVia.ControlCenter.ViewModels.Dataviews.CustomCommand)
    Function GetCustomCommandsAsync() As Task(Of List(Of MireVia.ControlCenter.ViewModels.Dataviews.CustomCommand))
    Sub DeleteCustomCommand(id As Int32)
    Sub DeleteCustomCommandAsync(id As Int32)

    Function GetSchedules() As List(Of MireVia.ControlCenter.ViewModels.Dataviews.Schedule)
    Function GetSchedulesAsync() As Task(Of List(Of MireVia.ControlCenter.ViewModels.Dataviews.Schedule))
    Sub DeleteSchedule(id As Int32)
    ''' <summary>
    ''' Returns a Task, so callers can await the schedule deletion.
    ''' </summary>
    Function DeleteScheduleAsync(id As Int32) As Task

    Function GetAgentTemplates() As List(Of MireVia.ControlCenter.ViewModels.Dataviews.AgentTemplate)
    Function GetAgentTemplatesAsync() As Task(Of List(Of MireVia.ControlCenter.ViewModels.Dataviews.AgentTemplate))
    Function DeleteAgentTemplate(id As Int32) As Task
    Sub DeleteAgentTemplateAsync(id As Int32)
#End Region

#Region "Group Explorer"
    ''' <summary>
    ''' Takes a parentId and returns an Integer; the Async form wraps the same result type in a
    ''' Task.
    ''' </summary>
    Function CreateNewGroup(parentId As Integer) As Integer
    Function CreateNewGroupAsync(parentId As Integer) As Task(Of Integer)
    ''' <summary>
    ''' Returns a List of Int32 computer ids for one group; matching id-list methods exist for
    ''' clients and locations below.
    ''' </summary>
    Function GetAllComputerIdsForGroupId(groupId As Int32) As List(Of Int32)
    Function GetAllComputerIdsForGroupIdAsync(groupId As Int32) As Task(Of List(Of Int32))
#End Region

#Region " Groups "
    ''' <summary>
    ''' Groups use the fully qualified EvvaLin.Models.Group type and come in Async, blocking and
    ''' Cache forms.
    ''' </summary>
    Function GetAllGroupsAsync() As Task(Of IEnumerable(Of EvvaLin.Models.Group))
    Function GetAllGroups() As IEnumerable(Of EvvaLin.Models.Group)
    Function GetAllGroupsCache() As IEnumerable(Of EvvaLin.Models.Group)

    ''' <summary>
    ''' Each Create method pairs one entity with a group by two string ids and returns the matching
    ''' GroupComputer, GroupContact or GroupNetworkDevice model.
    ''' </summary>
    Function CreateGroupComputerAsync(ByVal groupId As String, ByVal computerId As String) As Task(Of EvvaLin.Models.GroupComputer)
    Function CreateGroupContactAsync(ByVal groupId As String, ByVal contactId As String) As Task(Of EvvaLin.Models.GroupContact)
    Function CreateGroupNetworkDeviceAsync(ByVal groupId As String, ByVal deviceId As String) As Task(Of EvvaLin.Models.GroupNetworkDevice)

    ''' <summary>
    ''' The matching deletes take the same two string ids and return a Boolean instead of a model.
    ''' </summary>
    Function DeleteGroupComputerAsync(ByVal groupId As String, ByVal computerId As String) As Task(Of Boolean)
    Function DeleteGroupContactAsync(ByVal groupId As String, ByVal contactId As String) As Task(Of Boolean)
    Function DeleteGroupNetworkDeviceAsync(ByVal groupId As String, ByVal deviceId As String) As Task(Of Boolean)
#End Region

#Region "SearchFolders (Saved Searches)"
    ''' <summary>
    ''' Search folders can be fetched all at once, one by Int32 id, or several from a sequence of
    ''' Int32 ids.
    ''' </summary>
    Function GetAllSearchFolders() As IEnumerable(Of SearchFolder)
    Function GetAllSearchFoldersCount() As Int32
    Function GetSearchFolder(folderId As Int32) As SearchFolder
    Function GetSearchFolders(folderIds As IEnumerable(Of Int32)) As IEnumerable(Of SearchFolder)

    ' Repository implementations
    Function GetAllSearchFoldersCache() As IEnumerable(Of SearchFolder)
    Function GetAllSearchFoldersAsync() As Task(Of IEnumerable(Of SearchFolder))
    Function GetAllSearchFoldersCountAsync() As Task(Of Int32)
    Function GetSearchFolderAsync(folderId As Int32) As Task(Of SearchFolder)
    Function GetSearchFoldersAsync(folderIds As IEnumerable(Of Int32)) As Task(Of IEnumerable(Of SearchFolder))
    Function CreateSearchFolderAsync(model As SearchFolder) As Task(Of SearchFolder)
    Function UpdateSearchFolderAsync(model As SearchFolder) As Task(Of SearchFolder)
    ''' <summary>
    ''' Unlike user folders, search folders are deleted by Int32 id.
    ''' </summary>
    Function DeleteSearchFolderAsync(id As Int32) As Task(Of Boolean)
#End Region

#Region "Saved Searches"
    ''' <summary>
    ''' Saved searches mirror the search-folder methods and add per-folder listing and counting
    ''' keyed by folderId.
    ''' </summary>
    Function GetAllSearches() As IEnumerable(Of Search)
    Function GetAllSearchesCount() As Int32
    Function GetSearch(id As Int32) As Search
    Function GetSearches(searchIds As IEnumerable(Of Int32)) As IEnumerable(Of Search)
    Function GetSearchesForFolder(folderId As Int32) As IEnumerable(Of Search)
    Function GetSearchCountForFolder(folderId As Int32) As Int32

    ' Repository implementations
    Function GetAllSearchesAsync() As Task(Of IEnumerable(Of Search))
    Function GetAllSearchesCountAsync() As Task(Of Int32)
    Function GetSearchAsync(id As Int32) As Task(Of Search)
    Function GetSearchesAsync(searchIds As IEnumerable(Of Int32)) As Task(Of IEnumerable(Of Search))
    Function CreateSearchAsync(model As Search) As Task(Of Search)
    Function UpdateSearchAsync(model As Search) As Task(Of Search)
    Function DeleteSearchAsync(id As Int32) As Task(Of Boolean)

    ''' <summary>
    ''' Per-folder search queries sit apart from the repository-style create, update and delete
    ''' methods and also have Async forms.
    ''' </summary>
    Function GetSearchesForFolderAsync(folderId As Int32) As Task(Of IEnumerable(Of Search))
    Function GetSearchCountForFolderAsync(folderId As Int32) As Task(Of Int32)
#End Region

#Region " Clients "
    ''' <summary>
    ''' Returns a List of Int32 computer ids for one client, in blocking and Async forms.
    ''' </summary>
    Function GetAllComputerIdsForClientId(clientId As Int32) As List(Of Int32)
    Function GetAllComputerIdsForClientIdAsync(clientId As Int32) As Task(Of List(Of Int32))

    ' Repository implementations
    Function GetAllClients() As IEnumerable(Of Client)
    Function GetAllClientsAsync() As Task(Of IEnumerable(Of Client))

    Function GetAllClientsCache() As IEnumerable(Of Client)
    ''' <summary>
    ''' The client count comes as an Int32, either directly or wrapped in a Task.
    ''' </summary>
    Function GetAllClientsCount() As Int32
    Function GetAllClientsCountAsync() As Task(Of Int32)
#End Region

#Region " Locations "
    Function GetAllComputerIdsForLocationId(locationId As Int32) As List(Of Int32)
    Function GetAllComputerIdsForLocationIdAsync(locationId As Int32) As Task(Of List(Of Int32))

    ' Repository implementations
    Function GetAllLocations() As IEnumerable(Of Location)
    Function GetAllLocationsAsync() As Task(Of IEnumerable(Of Location))

    Function GetAllLocationsCache() As IEnumerable(Of Location)
    Function GetAllLocationsCount() As Int32
    Function GetAllLocationsCountAsync() As Task(Of Int32)
    ''' <summary>
    ''' Filters locations by Int32 client id and, unlike its neighbours, has no Async counterpart in
    ''' this region.
    ''' </summary>
    Function GetLocationsForClient(clientId As Int32) As IEnumerable(Of Location)
#End Region


#Region " Computers "

    ''' <summary>
    ''' Returns a sequence of Int32 console ids for one computer.
    ''' </summary>
    Function GetConsoleIds(computerId As Int32) As IEnumerable(Of Int32)
    ''' <summary>
    ''' For all computers only the Async count is declared; this region has no blocking
    ''' GetAllComputersCount.
    ''' </summary>
    Function GetAllComputersCountAsync() As Task(Of Int32)
    ''' <summary>
    ''' Takes computer ids as strings and returns EvvaLin.Models.Computer entities, unlike the
    ''' ComputerModel rows returned by the client, location and group queries below.
    ''' </summary>
    Function GetComputersByIds(ids As IEnumerable(Of String)) As IEnumerable(Of EvvaLin.Models.Computer)
    Function GetComputersByIdsAsync(ids As IEnumerable(Of String)) As Task(Of IEnumerable(Of EvvaLin.Models.Computer))

#Region " Computer My Computers "
    ''' <summary>
    ''' Each scope (client, location and group) has a list, a count and Async forms of both, so the
    ''' count can be read without the list.
    ''' </summary>
    Function GetComputersForClient(clientId As Int32) As IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.ComputerModel)
    Function GetComputersForClientCount(clientId As Int32) As Int32
    Function GetComputersForClientAsync(clientId As Int32) As Task(Of IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.ComputerModel))
    Function GetComputersForClientCountAsync(clientId As Int32) As Task(Of Int32)

    Function GetComputersForLocation(locationId As Int32) As IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.ComputerModel)
    Function GetComputersForLocationCount(locationId As Int32) As Int32
    Function GetComputersForLocationAsync(locationId As Int32) As Task(Of IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.ComputerModel))
    Function GetComputersForLocationCountAsync(locationId As Int32) As Task(Of Int32)

    Function GetComputersForGroup(groupId As Int32) As IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.ComputerModel)
    Function GetComputersForGroupAsync(groupId As Int32) As Task(Of IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.ComputerModel))
    Function GetComputersForGroupCount(groupId As Int32) As Int32
    Function GetComputersForGroupCountAsync(groupId As Int32) As Task(Of Int32)

#End Region
#End Region

#Region " Dataview Computer/Network Assets"
    ''' <summary>
    ''' Answers whether a computer with the given Int32 id exists, as a Boolean or a Task of
    ''' Boolean.
    ''' </summary>
    Function DoesComputerExist(computerId As Int32) As Boolean
    Function DoesComputerExistAsync(computerId As Int32) As Task(Of Boolean)
#End Region

#Region " Retired Assets "
    ''' <summary>
    ''' Retired assets are listed for all, per client or per location, each with a count and Async
    ''' forms; unlike computers, there is no per-group query.
    ''' </summary>
    Function GetAllRetiredAssets() As IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.RetiredAssetsModel)
    Function GetAllRetiredAssetsCount() As Integer
    Function GetAllRetiredAssetsAsync() As Task(Of IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.RetiredAssetsModel))
    Function GetAllRetiredAssetsCountAsync() As Task(Of Integer)

    Function GetRetiredAssetsForClient(clientId As Int32) As IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.RetiredAssetsModel)
    Function GetRetiredAssetsForClientCount(clientId As Int32) As Int32
    Function GetRetiredAssetsForClientAsync(clientId As Int32) As Task(Of IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.RetiredAssetsModel))
    Function GetRetiredAssetsForClientCountAsync(clientId As Int32) As Task(Of Int32)

    Function GetRetiredAssetsForLocation(locationId As Int32) As IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.RetiredAssetsModel)
    Function GetRetiredAssetsForLocationCount(locationId As Int32) As Int32
    Function GetRetiredAssetsForLocationAsync(locationId As Int32) As Task(Of IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.RetiredAssetsModel))
    Function GetRetiredAssetsForLocationCountAsync(locationId As Int32) As Task(Of Int32)

    ''' <summary>
    ''' Name lookup, restore and delete each act on a single asset by Int32 id and are declared only
    ''' in blocking form.
    ''' </summary>
    Function GetRetiredAssetName(assetId As Int32) As String
    Sub RestoreRetiredAsset(assetId As Int32)
    Sub DeleteRetiredAsset(assetId As Int32)
#End Region

#Region " Network Devices "
    ''' <summary>
    ''' Deletes several network devices in one call from a sequence of Integer ids; the Async form
    ''' returns a Task.
    ''' </summary>
    Sub DeleteNetworkDevices(ids As IEnumerable(Of Integer))
    Function DeleteNetworkDevicesAsync(ids As IEnumerable(Of Integer)) As Task

    ''' <summary>
    ''' Network device listings cover all, client, location and group scopes, each with a count and
    ''' Async forms, and return NetworkDeviceModel rows.
    ''' </summary>
    Function GetAllNetworkDevices() As IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.NetworkDeviceModel)
    Function GetAllNetworkDevicesCount() As Integer
    Function GetAllNetworkDevicesAsync() As Task(Of IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.NetworkDeviceModel))
    Function GetAllNetworkDevicesCountAsync() As Task(Of Integer)

    Function GetAllNetworkDevicesForClient(clientId As Int32) As IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.NetworkDeviceModel)
    Function GetAllNetworkDevicesForClientCount(clientId As Int32) As Int32
    Function GetAllNetworkDevicesForClientAsync(clientId As Int32) As Task(Of IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.NetworkDeviceModel))
    Function GetAllNetworkDevicesForClientCountAsync(clientId As Int32) As Task(Of Int32)

    Function GetAllNetworkDevicesForLocation(locationId As Int32) As IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.NetworkDeviceModel)
    Function GetAllNetworkDevicesForLocationCount(locationId As Int32) As Int32
    Function GetAllNetworkDevicesForLocationAsync(locationId As Int32) As Task(Of IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.NetworkDeviceModel))
    Function GetAllNetworkDevicesForLocationCountAsync(locationId As Int32) As Task(Of Int32)

    Function GetAllNetworkDevicesForGroup(groupId As Int32) As IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.NetworkDeviceModel)
    Function GetAllNetworkDevicesForGroupCount(groupId As Int32) As Int32
    Function GetAllNetworkDevicesForGroupAsync(groupId As Int32) As Task(Of IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.NetworkDeviceModel))
    Function GetAllNetworkDevicesForGroupCountAsync(groupId As Int32) As Task(Of Int32)

#End Region

#Region "Audit Logs"
    ''' <summary>
    ''' Records an audit entry from a message and an Integer actionId; id and undo are optional,
    ''' defaulting to 0 and an empty string.
    ''' </summary>
    Sub AuditAction(message As String, actionId As Integer, Optional id As Integer = 0, Optional undo As String = "")
    ''' <summary>
    ''' Both generators take a table name, a row id and the name of the id column, and return SQL
    ''' text as a String.
    ''' </summary>
    Function GenerateBackupSql(ByVal table As String, ByVal id As Integer, ByVal idField As String) As String
    Function GenerateUpdateBackupSql(ByVal table As String, ByVal id As Integer, ByVal idField As String) As String
#End Region

#Region " Scripts "
    ''' <summary>
    ''' parentId is optional and defaults to 0 in both the blocking and Async forms.
    ''' </summary>
    Function CreateScriptFolder(ByVal name As String, Optional ByVal parentId As Integer = 0) As Integer
    Sub RenameScriptFolder(ByVal id As Integer, ByVal newName As String)

    Function GetAllScriptFolders() As IEnumerable(Of ScriptFolder)
    Function GetAllScriptFoldersCount() As Integer
    Function GetAllScriptFoldersCache() As IEnumerable(Of ScriptFolder)

    Function GetAllScriptFoldersAsync() As Task(Of IEnumerable(Of ScriptFolder))
    ''' <summary>
    ''' CreateAndReturnScriptFolderAsync yields the full ScriptFolder, while CreateScriptFolderAsync
    ''' yields only an Integer.
    ''' </summary>
    Function CreateAndReturnScriptFolderAsync(ByVal name As String, Optional ByVal parentId As Integer = 0) As Task(Of ScriptFolder)
    Function CreateScriptFolderAsync(ByVal name As String, Optional ByVal parentId As Integer = 0) As Task(Of Integer)
    Function RenameScriptFolderAsync(ByVal id As Integer, ByVal newName As String) As Task
    Function UpdateScriptFolderAsync(scriptFolder As ScriptFolder) As Task
    Function DeleteScriptFolderAsync(folderId As Integer) As Task(Of Boolean)
    ''' <summary>
    ''' This is the only method in the interface that accepts a CancellationToken, so callers can
    ''' request that the hierarchy load be cancelled.
    ''' </summary>
    Function GetScriptFolderHierarchyAsync(cancellationToken As Threading.CancellationToken) As Task(Of IEnumerable(Of ScriptFolder))


    ''' <summary>
    ''' Scripts use string ids for delete and patch, while script folders use Integer ids.
    ''' </summary>
    Function GetAllScripts() As IEnumerable(Of Script)
    Function GetAllScriptsCount() As Integer
    Function GetAllScriptsCache() As IEnumerable(Of Script)
    Sub DeleteScript(ByVal scriptId As String)

    ''' <summary>
    ''' Lists the scripts in one folder, selected by Integer folder id.
    ''' </summary>
    Function GetAllScriptsByFolderIdAsync(ByVal scriptFolderId As Integer) As Task(Of IEnumerable(Of Script))

    Function PatchScriptAsync(id As String, patchOperations As IEnumerable(Of RepositoryPatchOperation)) As Task(Of Script)
    Function GetAllScriptsAsync() As Task(Of IEnumerable(Of Script))
    Function DeleteScriptAsync(ByVal scriptId As String) As Task

#End Region

#Region " Contacts "

    ''' <summary>
    ''' Contacts are listed as ContactModel rows for all, client, location, group and system scopes;
    ''' each scope has a count, and both lists and counts have Async forms.
    ''' </summary>
    Function GetAllContacts() As IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.ContactModel)

    Function GetContactsForClient(clientId As Int32) As IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.ContactModel)

    Function GetContactsForLocation(locationId As Int32) As IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.ContactModel)

    Function GetContactsForGroup(groupId As Int32) As IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.ContactModel)

    Function GetSystemContacts() As IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.ContactModel)

    Function GetAllContactsCount() As Int32

    Function GetContactsForClientCount(clientId As Int32) As Int32

    Function GetContactsForLocationCount(locationId As Int32) As Int32

    Function GetContactsForGroupCount(groupId As Int32) As Int32

    Function GetSystemContactsCount() As Int32

    Function GetAllContactsAsync() As Task(Of IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.ContactModel))
    Function GetContactsForClientAsync(clientId As Int32) As Task(Of IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.ContactModel))
    Function GetContactsForLocationAsync(locationId As Int32) As Task(Of IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.ContactModel))
    Function GetContactsForGroupAsync(groupId As Int32) As Task(Of IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.ContactModel))
    Function GetSystemContactsAsync() As Task(Of IEnumerable(Of MireVia.ControlCenter.ViewModels.Dataviews.ContactModel))

    Function GetAllContactsCountAsync() As Task(Of Int32)
    Function GetContactsForClientCountAsync(clientId As Int32) As Task(Of Int32)
    Function GetContactsForLocationCountAsync(locationId As Int32) As Task(Of Int32)
    Function GetContactsForGroupCountAsync(groupId As Int32) As Task(Of Int32)
    Function GetSystemContactsCountAsync() As Task(Of Int32)

    ''' <summary>
    ''' Deletes several contacts at once from a sequence of Integer ids.
    ''' </summary>
    Sub DeleteContacts(contactIds As IEnumerable(Of Integer))
    Function DeleteContactsAsync(contactIds As IEnumerable(Of Integer)) As Task
#End Region

#Region " DataViews "

    ''' <summary>
    ''' Data-view folders come back as EvvaLin.Models.DataViewFolder in Async, Cache and blocking
    ''' forms, with a separate count.
    ''' </summary>
    Function GetAllDataviewFoldersAsync() As Task(Of IEnumerable(Of EvvaLin.Models.DataViewFolder))

    Function GetAllDataviewFoldersCache() As IEnumerable(Of DataViewFolder)
    Function GetAllDataviewFolders() As IEnumerable(Of DataViewFolder)

    Function GetAllDataviewFoldersCount() As Integer

    Function GetAllDataviews() As IEnumerable(Of DataView)
    ''' <summary>
    ''' dataviewFolderId is optional, defaulting to 0, in both the Cache and Async listings.
    ''' </summary>
    Function GetAllDataviewsCache(Optional dataviewFolderId As Integer = 0) As IEnumerable(Of DataView)
    Function GetAllDataviewsCount() As Integer
    Function GetAllDataviewsAsync(Optional dataviewFolderId As Integer = 0) As Task(Of IEnumerable(Of EvvaLin.Models.DataView))
    ''' <summary>
    ''' Deletion takes the whole DataView object rather than an id, and reports a Boolean.
    ''' </summary>
    Function DeleteDataviewAsync(ByVal dataView As DataView) As Task(Of Boolean)
#End Region

#Region " Feature Flags "
    ''' <summary>
    ''' Feature flags are read only asynchronously; no blocking or Cache form is declared.
    ''' </summary>
    Function GetAllFeatureFlagsAsync() As Task(Of IEnumerable(Of FeatureFlag))
#End Region

#Region " UserClass UserClassClaim "
    ''' <summary>
    ''' Claims are read and updated per Int32 userClassId; the update takes UserClassWebExtension
    ''' entities and returns a UserClassClaimsListing.
    ''' </summary>
    Function GetUserClassClaimsListing(userClassId As Int32) As UserClassClaimsListing
    Function GetUserClassClaimsListingAsync(userClassId As Int32) As Task(Of UserClassClaimsListing)
    Function UpdateUserClassClaimsListing(entities As IEnumerable(Of UserClassWebExtension), userClassId As Int32) As UserClassClaimsListing
    Function UpdateUserClassClaimsListingAsync(entities As IEnumerable(Of UserClassWebExtension), userClassId As Int32) As Task(Of UserClassClaimsListing)
#End Region

End Interface
