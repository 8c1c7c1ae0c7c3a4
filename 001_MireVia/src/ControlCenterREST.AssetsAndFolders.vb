' Serves the REST-backed part of IControlCenterDAL for users, user folders, scripts, script
' folders, dataviews, dataview folders and search folders. It also supplies synchronous wrappers
' for network devices and for contact and retired-asset counts, which block on their Async
' counterparts through Task.Result. Full-list loaders work in two steps. First, a count query asks
' the repository for every record with only the id field. Then a loop requests pages 1 through
' Ceiling(count / pageSize) and appends each page to one list. Cache readers return what the
' shared repository cache holds instead of querying, and failures in loaders and cache readers are
' logged through modMain.g_Logger and returned as empty sequences.
Imports System.Net.Http
Imports Automate.HttpClients
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST
Imports MireVia.ControlCenter.ViewModels.Dataviews

Partial Public Class ControlCenterREST
    Implements IControlCenterDAL


#Region "Network Devices"

    Public Function GetAllNetworkDevicesForClient(clientId As Integer) As IEnumerable(Of NetworkDeviceModel) _
        Implements IControlCenterDAL.GetAllNetworkDevicesForClient
        ' Task.Result blocks the calling thread until GetAllNetworkDevicesForClientAsync finishes.
        ' A failure inside the task surfaces here wrapped in an AggregateException rather than as
        ' its original type, and this method does not catch it.
        Return GetAllNetworkDevicesForClientAsync(clientId).Result()
    End Function

    Public Function GetAllNetworkDevicesForClientCount(clientId As Integer) As Integer _
        Implements IControlCenterDAL.GetAllNetworkDevicesForClientCount
        ' Uses the same blocking pattern as the list wrapper above, so the count is returned only
        ' after the async count request completes, and any failure propagates wrapped in an
        ' AggregateException.
        Return GetAllNetworkDevicesForClientCountAsync(clientId).Result()
    End Function

    Public Function GetAllNetworkDevicesForLocation(locationId As Integer) As IEnumerable(Of NetworkDeviceModel) _
        Implements IControlCenterDAL.GetAllNetworkDevicesForLocation
        ' Blocks on the location-scoped async list in the same way as the client-scoped wrapper,
        ' and exceptions are not caught here.
        Return GetAllNetworkDevicesForLocationAsync(locationId).Result()
    End Function

    Public Function GetAllNetworkDevicesForLocationCount(locationId As Integer) As Integer _
        Implements IControlCenterDAL.GetAllNetworkDevicesForLocationCount
        Return GetAllNetworkDevicesForLocationCountAsync(locationId).Result()
    End Function

    Public Function GetAllNetworkDevicesForGroup(groupId As Integer) As IEnumerable(Of NetworkDeviceModel) _
        Implements IControlCenterDAL.GetAllNetworkDevicesForGroup
        Try
            Return Enumerable.Empty(Of NetworkDeviceModel)
        Catch ex As Exception
            modMain.g_Logger.LogEvent(
                $"Unable to perform GetAllNetworkDevicesForGroupAsync with REST-API call. Reverting to cache. Message: {ex.Message}",
                EventLogEntryType.[Error])
            Return Enumerable.Empty(Of NetworkDeviceModel)
        End Try
    End Function

    Public Function GetAllNetworkDevicesForGroupAsync(groupId As Integer) _
        As Threading.Tasks.Task(Of IEnumerable(Of NetworkDeviceModel)) Implements IControlCenterDAL.GetAllNetworkDevicesForGroupAsync
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetAllNetworkDevicesForGroupCount(groupId As Integer) As Integer _
        Implements IControlCenterDAL.GetAllNetworkDevicesForGroupCount
        ' Delegates to the async group count and blocks on it; this count comes from that request,
        ' not from the group list method above.
        Return GetAllNetworkDevicesForGroupCountAsync(groupId).Result()
    End Function

#End Region

#Region "Contacts"

    Public Sub DeleteContacts(contactIds As IEnumerable(Of Integer)) Implements IControlCenterDAL.DeleteContacts
        Throw New NotImplementedException("Not Implemented.")
    End Sub

    Public Function DeleteContactsAsync(contactIds As IEnumerable(Of Integer)) As Threading.Tasks.Task _
        Implements IControlCenterDAL.DeleteContactsAsync
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetAllContacts() As IEnumerable(Of ContactModel) Implements IControlCenterDAL.GetAllContacts
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetAllContactsAsync() As Threading.Tasks.Task(Of IEnumerable(Of ContactModel)) _
        Implements IControlCenterDAL.GetAllContactsAsync
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetAllContactsCount() As Integer Implements IControlCenterDAL.GetAllContactsCount
        ' Blocks on GetAllContactsCountAsync through Result; the other synchronous contact counts
        ' in this region (client, location, system, group) follow the same shape and handle no
        ' exceptions themselves.
        Return GetAllContactsCountAsync().Result()
    End Function

    Public Function GetContactsForClient(clientId As Integer) As IEnumerable(Of ContactModel) _
        Implements IControlCenterDAL.GetContactsForClient
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetContactsForClientAsync(clientId As Integer) As Threading.Tasks.Task(Of IEnumerable(Of ContactModel)) _
        Implements IControlCenterDAL.GetContactsForClientAsync
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetContactsForClientCount(clientId As Integer) As Integer _
        Implements IControlCenterDAL.GetContactsForClientCount
        Return GetContactsForClientCountAsync(clientId).Result()
    End Function

    Public Function GetContactsForLocation(locationId As Integer) As IEnumerable(Of ContactModel) _
        Implements IControlCenterDAL.GetContactsForLocation
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetContactsForLocationAsync(locationId As Integer) As Threading.Tasks.Task(Of IEnumerable(Of ContactModel)) _
        Implements IControlCenterDAL.GetContactsForLocationAsync
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetContactsForLocationCount(locationId As Integer) As Integer _
        Implements IControlCenterDAL.GetContactsForLocationCount
        Return GetContactsForLocationCountAsync(locationId).Result()
    End Function

    Public Function GetSystemContacts() As IEnumerable(Of ContactModel) Implements IControlCenterDAL.GetSystemContacts
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetSystemContactsAsync() As Threading.Tasks.Task(Of IEnumerable(Of ContactModel)) _
        Implements IControlCenterDAL.GetSystemContactsAsync
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetSystemContactsCount() As Integer Implements IControlCenterDAL.GetSystemContactsCount
        Return GetSystemContactsCountAsync().Result()
    End Function

    Public Function GetContactsForGroupCount(groupId As Integer) As Integer _
        Implements IControlCenterDAL.GetContactsForGroupCount
        Return GetContactsForGroupCountAsync(groupId).Result()
    End Function

    Public Function GetContactsForGroupAsync(groupId As Integer) As Threading.Tasks.Task(Of IEnumerable(Of ContactModel)) _
        Implements IControlCenterDAL.GetContactsForGroupAsync
        Throw New NotImplementedException("Not Implemented.")
    End Function

#End Region

#Region "Retired Assets"

    Public Sub DeleteRetiredAsset(assetId As Integer) Implements IControlCenterDAL.DeleteRetiredAsset
        Throw New NotImplementedException("Not Implemented.")
    End Sub

    Public Function GetAllRetiredAssets() As IEnumerable(Of RetiredAssetsModel) _
        Implements IControlCenterDAL.GetAllRetiredAssets
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetAllRetiredAssetsAsync() As Threading.Tasks.Task(Of IEnumerable(Of RetiredAssetsModel)) _
        Implements IControlCenterDAL.GetAllRetiredAssetsAsync
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetAllRetiredAssetsCount() As Integer Implements IControlCenterDAL.GetAllRetiredAssetsCount
        ' Blocks on GetAllRetiredAssetsCountAsync; the client and location retired-asset counts
        ' below use the same Result-based pattern.
        Return GetAllRetiredAssetsCountAsync().Result()
    End Function

    Public Function GetRetiredAssetName(assetId As Integer) As String _
        Implements IControlCenterDAL.GetRetiredAssetName
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetRetiredAssetsForClient(clientId As Integer) As IEnumerable(Of RetiredAssetsModel) _
        Implements IControlCenterDAL.GetRetiredAssetsForClient
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetRetiredAssetsForClientAsync(clientId As Integer) _
        As Threading.Tasks.Task(Of IEnumerable(Of RetiredAssetsModel)) _
        Implements IControlCenterDAL.GetRetiredAssetsForClientAsync
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetRetiredAssetsForClientCount(clientId As Integer) As Integer _
        Implements IControlCenterDAL.GetRetiredAssetsForClientCount
        Return GetRetiredAssetsForClientCountAsync(clientId).Result()
    End Function

    Public Function GetRetiredAssetsForLocation(locationId As Integer) As IEnumerable(Of RetiredAssetsModel) _
        Implements IControlCenterDAL.GetRetiredAssetsForLocation
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetRetiredAssetsForLocationAsync(locationId As Integer) _
        As Threading.Tasks.Task(Of IEnumerable(Of RetiredAssetsModel)) _
        Implements IControlCenterDAL.GetRetiredAssetsForLocationAsync
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetRetiredAssetsForLocationCount(locationId As Integer) As Integer _
        Implements IControlCenterDAL.GetRetiredAssetsForLocationCount
        Return GetRetiredAssetsForLocationCountAsync(locationId).Result()
    End Function

    Public Sub RestoreRetiredAsset(assetId As Integer) Implements IControlCenterDAL.RestoreRetiredAsset
        Throw New NotImplementedException("Not Implemented.")
    End Sub

#End Region

#Region "HUD Objects"

    Public Sub DeleteHeadsUpDisplay(id As Integer) Implements IControlCenterDAL.DeleteHeadsUpDisplay
        Throw New NotImplementedException("Not Implemented.")
    End Sub

    Public Sub DeleteHeadsUpDisplayAsync(id As Integer) Implements IControlCenterDAL.DeleteHeadsUpDisplayAsync
        Throw New NotImplementedException("Not Implemented.")
    End Sub

    Public Function GetHeadsUpDisplays() As List(Of HeadsUpDisplay) Implements IControlCenterDAL.GetHeadsUpDisplays
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetHeadsUpDisplaysAsync() As Threading.Tasks.Task(Of List(Of HeadsUpDisplay)) _
        Implements IControlCenterDAL.GetHeadsUpDisplaysAsync
        Throw New NotImplementedException("Not Implemented.")
    End Function

#End Region

#Region "Users"

    ''' <summary>
    ''' Builds the full user list by paging. The total from GetAllUsersCount fixes how many pages of
    ''' 50 are requested, and each page is appended in page order. For example, 120 users gives 120
    ''' / 50 = 2.4, which Math.Ceiling raises to 3, so pages 1, 2 and 3 are fetched. A count of 0
    ''' gives 0 iterations, so the loop body never runs and an empty list is returned.
    ''' </summary>
    Public Function GetAllUsers() As IEnumerable(Of User) Implements IControlCenterDAL.GetAllUsers
        Dim returnVal As New List(Of User)
        Try
            Dim pageSize = 50
            ' The / operator yields a Double. Ceiling rounds any remainder up to one more page,
            ' and the result is converted back to Integer on assignment.
            Dim iterations As Integer = Math.Ceiling(GetAllUsersCount() / pageSize)
            ' One options object is reused for every request. Only Page changes inside the loop,
            ' so PageSize stays 50 for all pages.
            Dim queryOptions As New RepositoryQueryOptions With {
                .PageSize = pageSize
            }
            For n As Integer = 1 To iterations
                'Paging starts with 1 not 0.
                queryOptions.Page = n
                ' The page count is fixed before the loop, so the number of requests does not
                ' follow changes made to the user set while paging is under way.
                Dim pagedUsers As IEnumerable(Of User) = UserRepo.GetAll(queryOptions)
                returnVal.AddRange(pagedUsers)
            Next
        Catch ex As Exception
            ' An exception from the count or from any page discards the pages already collected.
            ' The caller gets an empty sequence rather than a partial list, and only the logged
            ' message records that the load failed.
            modMain.g_Logger.LogEvent(
                $"Error in '{Filename}' performing '{NameOf(GetAllUsers)}'. Message: {ex.Message}", EventLogEntryType.[Error])
            Return Enumerable.Empty(Of User)
        End Try
        Return returnVal
    End Function

    ''' <summary>
    ''' Sends a single GetAll call with PageSize set to -1 and only the id field included, then
    ''' counts the returned items on the client; a Nothing result counts as 0. Exceptions are not
    ''' caught here, so when called from GetAllUsers they end in that method's catch and an empty
    ''' user list.
    ''' </summary>
    Public Function GetAllUsersCount() As Integer Implements IControlCenterDAL.GetAllUsersCount
        ' We only want the returned id properties so we can totally count them.
        Dim queryOptions As New RepositoryQueryOptions With {
            .PageSize = -1,
            .IncludedFields = New List(Of String) From {"id"}
        }
        Dim allUsers As IEnumerable(Of User) = UserRepo.GetAll(queryOptions)
        If allUsers Is Nothing Then
            Return 0
        Else
            Return allUsers.Count()
        End If
    End Function

    ''' <summary>
    ''' Follows the same paging scheme as GetAllUsers, restricted to users whose Folder.UserFolderId
    ''' equals folderId. The count comes from GetUserCountForFolder with the identical condition, so
    ''' the number of pages matches the filtered set. With 75 users in the folder, Ceiling(75 / 50)
    ''' = 2 pages are requested.
    ''' </summary>
    Public Function GetUsersForFolder(folderId As Integer) As IEnumerable(Of User) Implements IControlCenterDAL.GetUsersForFolder
        Dim returnVal As New List(Of User)
        Try
            Dim pageSize = 50
            Dim iterations As Integer = Math.Ceiling(GetUserCountForFolder(folderId) / pageSize)
            ' The condition string is built by interpolating the integer folderId. For example,
            ' folderId 12 yields "Folder.UserFolderId eq 12", and the same text is used for each
            ' page request because the options object is reused.
            Dim queryOptions As New RepositoryQueryOptions With {
                .Condition = Expression.Create($"Folder.UserFolderId eq {folderId}"),
                .PageSize = pageSize
            }
            For n As Integer = 1 To iterations
                'Paging starts with 1 not 0.
                queryOptions.Page = n
                Dim pagedUsers As IEnumerable(Of User) = UserRepo.GetAll(queryOptions)
                returnVal.AddRange(pagedUsers)
            Next
        Catch ex As Exception
            modMain.g_Logger.LogEvent(
                $"Error in '{Filename}' performing '{NameOf(GetUsersForFolder)}'. Message: {ex.Message}",
                EventLogEntryType.[Error])
            Return Enumerable.Empty(Of User)
        End Try
        Return returnVal
    End Function

    ''' <summary>
    ''' Counts the users in one folder the way GetAllUsersCount counts all users, with the folder
    ''' condition added. The GetAll result is counted directly, and any exception reaches the
    ''' caller; from GetUsersForFolder it is logged and becomes an empty sequence.
    ''' </summary>
    Public Function GetUserCountForFolder(folderId As Integer) As Integer _
        Implements IControlCenterDAL.GetUserCountForFolder
        ' We only want the returned id properties so we can totally count them.
        Dim queryOptions As New RepositoryQueryOptions With {
            .PageSize = -1,
            .IncludedFields = New List(Of String) From {"id"},
            .Condition = Expression.Create($"Folder.UserFolderId eq {folderId}")
        }
        Return UserRepo.GetAll(queryOptions).Count()
    End Function

    ''' <summary>
    ''' Computes the user-folder total inline rather than through a separate count method, then
    ''' pages through folders 500 at a time. For example, 1,001 folders gives Ceiling(1001 / 500) =
    ''' 3 pages. If the id-only query returns Nothing, the count is 0, so no pages are fetched and
    ''' an empty list is returned.
    ''' </summary>
    Public Function GetAllUserFolders() As IEnumerable(Of UserFolder) Implements IControlCenterDAL.GetAllUserFolders
        Dim returnVal As New List(Of UserFolder)
        Try
            Dim pageSize = 500
            ' We only want the returned id properties so we can totally count them.
            Dim allUserFolders As IEnumerable(Of UserFolder) = UserFolderRepo.GetAll(New RepositoryQueryOptions With {
                .PageSize = -1,
                .IncludedFields = New List(Of String) From {"id"}
            })
            Dim userFolderCount As Integer = If(allUserFolders Is Nothing, 0, allUserFolders.Count())
            Dim iterations As Integer = Math.Ceiling(userFolderCount / pageSize)
            For i As Integer = 1 To iterations
                ' A fresh options object is created for each page, carrying only PageSize and
                ' Page. No field restriction is applied, so the pages carry full folder records,
                ' unlike the id-only count query above.
                Dim pagedUserFolders As IEnumerable(Of UserFolder) =
                        UserFolderRepo.GetAll(New RepositoryQueryOptions With {
                        .PageSize = pageSize,
                        .Page = i
                                              })
                returnVal.AddRange(pagedUserFolders)
            Next
        Catch ex As Exception
            modMain.g_Logger.LogEvent(
                $"Error in '{Filename}' performing '{NameOf(GetAllUserFolders)}'. Message: {ex.Message}",
                EventLogEntryType.[Error])
            Return Enumerable.Empty(Of UserFolder)
        End Try

        Return returnVal
    End Function

    Public Function GetAllUserFoldersCache() As IEnumerable(Of UserFolder) Implements IControlCenterDAL.GetAllUserFoldersCache
        Try
            ' Reads user folders from the repository cache without a REST request. If reading the
            ' cache throws, the error is logged and an empty sequence is returned.
            Return _repoCache.GetAllCached(Of UserFolder)()
        Catch ex As Exception
            g_Logger.LogEvent($"Error in GetAllClientsCache: {ex.Message}", EventLogEntryType.Error)
            Return Enumerable.Empty(Of UserFolder)
        End Try
    End Function

#End Region

#Region "Scripts"

    Public Sub RenameScriptFolder(id As Integer, newName As String) Implements IControlCenterDAL.RenameScriptFolder
        Throw New NotImplementedException("Not Implemented.")
    End Sub

    ''' <summary>
    ''' Pages script folders 50 at a time using the total from GetAllScriptFoldersCount, the same
    ''' count-then-page scheme as GetAllUsers. A failure during counting or on any page yields an
    ''' empty sequence instead of the folders gathered so far.
    ''' </summary>
    Public Function GetAllScriptFolders() As IEnumerable(Of ScriptFolder) Implements IControlCenterDAL.GetAllScriptFolders
        Dim returnVal As New List(Of ScriptFolder)
        Try
            Dim pageSize = 50
            Dim iterations As Integer = Math.Ceiling(GetAllScriptFoldersCount() / pageSize)
            Dim queryOptions As New RepositoryQueryOptions With {
                .PageSize = pageSize
            }
            For n As Integer = 1 To iterations
                'Paging starts with 1 not 0.
                queryOptions.Page = n
                Dim pagedScriptFolders As IEnumerable(Of ScriptFolder) = ScriptFolderRepo.GetAll(queryOptions)
                returnVal.AddRange(pagedScriptFolders)
            Next
        Catch ex As Exception
            modMain.g_Logger.LogEvent(
                $"Error in '{Filename}' performing '{NameOf(GetAllScriptFolders)}'. Message: {ex.Message}",
                EventLogEntryType.[Error])
            Return Enumerable.Empty(Of ScriptFolder)
        End Try
        Return returnVal
    End Function

    Public Function GetAllScriptFoldersCount() As Integer Implements IControlCenterDAL.GetAllScriptFoldersCount
        ' We only want the returned id properties so we can totally count them.
        Dim queryOptions As New RepositoryQueryOptions With {
            .PageSize = -1,
            .IncludedFields = New List(Of String) From {"id"}
        }
        ' A Nothing result counts as zero. Exceptions from this id-only query are not caught here
        ' and propagate to the caller; inside GetAllScriptFolders that means logging and an empty
        ' result.
        Dim allScriptFolders As IEnumerable(Of ScriptFolder) = ScriptFolderRepo.GetAll(queryOptions)
        If allScriptFolders Is Nothing Then
            Return 0
        Else
            Return allScriptFolders.Count()
        End If
    End Function

    Public Function GetAllScriptFoldersCache() As IEnumerable(Of ScriptFolder) _
        Implements IControlCenterDAL.GetAllScriptFoldersCache
        Try
            ' Goes through the RepoCache property, whereas several other cache readers here use
            ' the _repoCache field directly. A cache failure is logged and becomes an empty
            ' sequence.
            Return RepoCache.GetAllCached(Of ScriptFolder)()
        Catch ex As Exception
            modMain.g_Logger.LogEvent($"Unable to perform GetAllScriptFoldersCache with REST-API call. Message: {ex.Message}",
                EventLogEntryType.[Error])
            Return Enumerable.Empty(Of ScriptFolder)
        End Try
    End Function

    Public Function CreateScriptFolder(name As String, Optional parentId As Integer = 0) As Integer _
        Implements IControlCenterDAL.CreateScriptFolder
        Throw New NotImplementedException _
            ("Not Implemented: IControlCenterDAL.CreateScriptFolder: Create must be done asynchronously.")
    End Function

    ''' <summary>
    ''' Script loading uses a page size of 50, so 260 scripts need Ceiling(260 / 50) = Ceiling(5.2)
    ''' = 6 page requests after the count query. Pages are appended in order, so the list keeps the
    ''' repository's page ordering.
    ''' </summary>
    Public Function GetAllScripts() As IEnumerable(Of Script) Implements IControlCenterDAL.GetAllScripts
        Dim returnVal As New List(Of Script)
        Try
            Dim pageSize = 50
            Dim iterations As Integer = Math.Ceiling(GetAllScriptsCount() / pageSize)
            Dim queryOptions As New RepositoryQueryOptions With {
                .PageSize = pageSize
            }
            For n As Integer = 1 To iterations
                'Paging starts with 1 not 0.
                queryOptions.Page = n
                Dim pagedScripts As IEnumerable(Of Script) = ScriptRepo.GetAll(queryOptions)
                returnVal.AddRange(pagedScripts)
            Next
        Catch ex As Exception
            modMain.g_Logger.LogEvent(
                $"Error in '{Filename}' performing '{NameOf(GetAllScripts)}'. Message: {ex.Message}",
                EventLogEntryType.[Error])

            Return Enumerable.Empty(Of Script)
        End Try
        Return returnVal
    End Function

    Public Function GetAllScriptsCount() As Integer Implements IControlCenterDAL.GetAllScriptsCount
        ' We only want the returned id properties so we can totally count them.
        Dim queryOptions As New RepositoryQueryOptions With {
            .PageSize = -1,
            .IncludedFields = New List(Of String) From {"id"}
        }
        ' Fetches every script restricted to the id field, so only the number of items matters
        ' here. A Nothing result counts as 0, which makes GetAllScripts skip its loop.
        Dim allScripts As IEnumerable(Of Script) = ScriptRepo.GetAll(queryOptions)
        If allScripts Is Nothing Then
            Return 0
        Else
            Return allScripts.Count()
        End If
    End Function

    Public Function GetAllScriptsCache() As IEnumerable(Of Script) Implements IControlCenterDAL.GetAllScriptsCache
        Try
            ' Returns cached scripts straight from _repoCache. Any exception while reading the
            ' cache is logged and replaced by an empty sequence, so callers cannot tell an empty
            ' cache from a failed read.
            Return _repoCache.GetAllCached(Of Script)()
        Catch ex As Exception
            modMain.g_Logger.LogEvent($"Unable to perform GetAllScriptsCache with REST-API call. Message: {ex.Message}",
                EventLogEntryType.[Error])
            Return Enumerable.Empty(Of Script)
        End Try
    End Function

    Public Sub DeleteScript(ScriptId As String) Implements IControlCenterDAL.DeleteScript
        Throw New NotImplementedException("DeleteScript(ScriptId As String)")
    End Sub

#End Region

#Region "Dataviews"

    ''' <summary>
    ''' Dataview folders are paged 500 at a time, so 499 folders need a single page request and 501
    ''' need two. As in the other loaders, any failure discards all collected pages.
    ''' </summary>
    Public Function GetAllDataviewFolders() As IEnumerable(Of DataViewFolder) _
        Implements IControlCenterDAL.GetAllDataviewFolders
        Dim returnVal As New List(Of DataViewFolder)
        Try

            Dim pageSize = 500
            Dim iterations As Integer = Math.Ceiling(GetAllDataviewFoldersCount() / pageSize)
            Dim queryOptions As New RepositoryQueryOptions With {
                .PageSize = pageSize
            }
            For n As Integer = 1 To iterations
                'Paging starts with 1 not 0.
                queryOptions.Page = n
                Dim pagedDataViewFolders As IEnumerable(Of DataViewFolder) = DataviewFolderRepo.GetAll(queryOptions)
                returnVal.AddRange(pagedDataViewFolders)
            Next
        Catch ex As Exception
            modMain.g_Logger.LogEvent(
                $"Error in '{Filename}' performing '{NameOf(GetAllDataviewFolders)}'. Message: {ex.Message}",
                EventLogEntryType.[Error])
            Return Enumerable.Empty(Of DataViewFolder)
        End Try
        Return returnVal
    End Function

    Public Function GetAllDataviewFoldersCount() As Integer Implements IControlCenterDAL.GetAllDataviewFoldersCount
        ' We only want the returned id properties so we can totally count them.
        Dim queryOptions As New RepositoryQueryOptions With {
            .PageSize = -1,
            .IncludedFields = New List(Of String) From {"id"}
        }
        ' Id-only query used solely for counting; Nothing counts as 0, and exceptions go to the
        ' caller, which for GetAllDataviewFolders means logging and an empty list.
        Dim allDataviewFolders As IEnumerable(Of DataViewFolder) = DataviewFolderRepo.GetAll(queryOptions)
        If allDataviewFolders Is Nothing Then
            Return 0
        Else
            Return allDataviewFolders.Count()
        End If
    End Function

    Public Function GetAllDataviewFoldersCache() As IEnumerable(Of DataViewFolder) _
        Implements IControlCenterDAL.GetAllDataviewFoldersCache
        Try
            ' Reads dataview folders from the cache; failures are logged and turned into an empty
            ' sequence.
            Return _repoCache.GetAllCached(Of DataViewFolder)()
        Catch ex As Exception
            g_Logger.LogEvent($"Error in GetAllDataviewFoldersCache: {ex.Message}", EventLogEntryType.Error)
            Return Enumerable.Empty(Of DataViewFolder)
        End Try
    End Function

    ''' <summary>
    ''' Pages dataviews 50 at a time from the total given by GetAllDataviewsCount, e.g. 51 dataviews
    ''' take two requests: page 1 with 50 items and page 2 with one.
    ''' </summary>
    Public Function GetAllDataviews() As IEnumerable(Of DataView) Implements IControlCenterDAL.GetAllDataviews
        Dim returnVal As New List(Of DataView)
        Try
            Dim pageSize = 50
            Dim iterations As Integer = Math.Ceiling(GetAllDataviewsCount() / pageSize)
            Dim queryOptions As New RepositoryQueryOptions With {
                .PageSize = pageSize
            }
            For n As Integer = 1 To iterations
                'Paging starts with 1 not 0.
                queryOptions.Page = n
                Dim pagedDataviews As IEnumerable(Of DataView) = DataviewRepo.GetAll(queryOptions)
                returnVal.AddRange(pagedDataviews)
            Next
        Catch ex As Exception
            modMain.g_Logger.LogEvent(
                $"Error in '{Filename}' performing '{NameOf(GetAllDataviews)}'. Message: {ex.Message}",
                EventLogEntryType.[Error])
            Return Enumerable.Empty(Of DataView)
        End Try
        Return returnVal
    End Function

    ''' <summary>
    ''' Filters cached dataviews by parent folder only when dataviewFolderId is positive. The
    ''' default 0, or any negative value, returns every cached dataview. For example,
    ''' dataviewFolderId 7 keeps only items whose ParentID is 7.
    ''' </summary>
    Public Function GetAllDataviewsCache(Optional dataviewFolderId As Integer = 0) As IEnumerable(Of DataView) _
        Implements IControlCenterDAL.GetAllDataviewsCache
        If dataviewFolderId > 0 Then
            ' Where is deferred: the ParentID test runs only when the caller enumerates the
            ' result, against the collection GetAllCached returned at call time.
            Return RepoCache.GetAllCached(Of DataView) _
            .Where(
                Function(x) x.ParentID = dataviewFolderId)
        Else
            Return RepoCache.GetAllCached(Of DataView)
        End If
    End Function

    Public Function GetAllDataviewsCount() As Integer Implements IControlCenterDAL.GetAllDataviewsCount
        'We only want the returned id properties so we can totally count them.
        Dim queryOptions As New RepositoryQueryOptions With {
            .PageSize = -1,
            .IncludedFields = New List(Of String) From {"id"}
        }
        ' Same id-only counting query as the other count methods; Nothing yields 0, so
        ' GetAllDataviews then requests no pages.
        Dim allDataviews As IEnumerable(Of DataView) = DataviewRepo.GetAll(queryOptions)
        If allDataviews Is Nothing Then
            Return 0
        Else
            Return allDataviews.Count()
        End If
    End Function

#End Region

#Region "SearchFolders"

    ''' <summary>
    ''' Pages search folders 500 at a time with a new options object per request, using the total
    ''' from GetAllSearchFoldersCount. For example, 1,000 folders gives exactly 2 pages, and 1,001
    ''' gives 3.
    ''' </summary>
    Public Function GetAllSearchFolders() As IEnumerable(Of SearchFolder) Implements IControlCenterDAL.GetAllSearchFolders
        Dim returnVal As New List(Of SearchFolder)
        Try
            Dim pageSize = 500
            Dim iterations As Integer = Math.Ceiling(GetAllSearchFoldersCount() / pageSize)
            For i As Integer = 1 To iterations
                Dim pagedSearchFolders As IEnumerable(Of SearchFolder) =
                        SearchFolderRepo.GetAll(New RepositoryQueryOptions With {
                        .PageSize = pageSize,
                        .Page = i
                                                })
                returnVal.AddRange(pagedSearchFolders)
            Next
        Catch ex As Exception
            modMain.g_Logger.LogEvent(
                $"Error in '{Filename}' performing '{NameOf(GetAllSearchFolders)}'. Message: {ex.Message}",
                EventLogEntryType.[Error])
            Return Enumerable.Empty(Of SearchFolder)
        End Try
        Return returnVal
    End Function

    Public Function GetAllSearchFoldersCount() As Integer Implements IControlCenterDAL.GetAllSearchFoldersCount
        Dim queryOptions As New RepositoryQueryOptions With {'We only want the returned id properties
            .IncludedFields = New List(Of String) From {"id"},
            .PageSize = -1
        }
        ' The id-only, PageSize -1 result is counted directly. Exceptions propagate to the caller,
        ' so inside GetAllSearchFolders they are logged and produce an empty result.
        Return SearchFolderRepo.GetAll(queryOptions).Count()
    End Function

    Public Function GetSearchFolder(folderId As Integer) As SearchFolder _
        Implements IControlCenterDAL.GetSearchFolder
        ' Looks up one search folder by its id converted to a string, applying the shared
        ' _genericQueryOptions. There is no exception handling here, so a failing request reaches
        ' the caller.
        Return SearchFolderRepo.GetById(folderId.ToString(), _genericQueryOptions)
    End Function

    Public Function GetSearchFolders(folderIds As IEnumerable(Of Integer)) As IEnumerable(Of SearchFolder) _
        Implements IControlCenterDAL.GetSearchFolders
        ' Nothing or an empty id collection is rejected up front with a warning and an empty
        ' result, so no repository request is made.
        If folderIds Is Nothing OrElse folderIds.Count() < 1 Then
            modMain.g_Logger.LogEvent(
                $"Issue found in '{Filename}' performing method '{NameOf(GetSearchFolders)}'. Input collection must contain at least one value. Returning empty collection.",
                EventLogEntryType.Warning)
            Return Enumerable.Empty(Of SearchFolder)
        Else
            Dim returnVal As New List(Of SearchFolder)
            Try
                Dim pageSize = 500
                ' Pages are sized by the number of requested ids rather than by a server-side
                ' count: 1,200 ids give Ceiling(1200 / 500) = 3 requests. The input is enumerated
                ' again here and in the Select below, so a lazily computed sequence is evaluated
                ' several times.
                Dim iterations As Integer = Math.Ceiling(folderIds.Count() / pageSize)
                Dim folderIdStrings As List(Of String) = folderIds.Select(Function(convert) convert.ToString()).ToList()
                For n As Integer = 1 To iterations
                    ' Every request sends the full id list and varies only Page, leaving the split
                    ' into pages of 500 to GetByIds. Duplicate ids in the input still count toward
                    ' the page total.
                    Dim pagedSearchFolders As IEnumerable(Of SearchFolder) = SearchFolderRepo.GetByIds(
                            folderIdStrings,
                            New RepositoryQueryOptions With {
                                .PageSize = pageSize,
                                .Page = n
                                                            })
                    returnVal.AddRange(pagedSearchFolders)
                Next
            Catch ex As Exception
                modMain.g_Logger.LogEvent(
                    $"Error in '{Filename}' performing '{NameOf(GetSearchFolders)}'. Message: {ex.Message}",
                    EventLogEntryType.[Error])
                ' A failure on any page discards the folders already collected, so the caller
                ' receives an empty sequence, the same outcome as the empty-input case above.
                Return Enumerable.Empty(Of SearchFolder)
            End Try
            Return returnVal
        End If
    End Function

#End Region

End Class
