' Exposes search, group, user-setting, audit and backup operations of the Control Center data
' layer over REST repositories, returning plain values or collections to the interface's callers.
' Large search and group reads first count or list ids, then fetch fixed-size pages and append
' them in page order. Cached reads go through the shared _repoCache. User settings follow one
' read-then-add-or-patch pattern through two private helpers. Most public members catch failures,
' log them through g_Logger and return an empty or default value, so callers get no exception.
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST
Imports EvvaLin.Models
Imports MireVia.ControlCenter.Classes
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports EvvaLin.Models.TemporaryApiContracts
Imports EvvaLin.Models.TemporaryApiContracts.WebExtensions
Imports EvvaLin
Imports EvvaLin.RepositoryAccess
Imports Newtonsoft.Json
Imports MireVia.ControlCenter.ViewModels
Imports MireVia.ControlCenter.Functions
Imports EvvaLin.Repositories.REST.OData
Imports LorlaLix

Partial Public Class ControlCenterREST
    Implements IControlCenterDAL

    ''' <summary>
    ''' Reads from the shared _repoCache, as GetAllGroupsCache does; an empty result can mean either
    ''' no folders or a logged failure.
    ''' </summary>
    Public Function GetAllSearchFoldersCache() As IEnumerable(Of SearchFolder) Implements IControlCenterDAL.GetAllSearchFoldersCache
        Try
            Return _repoCache.GetAllCached(Of SearchFolder)()
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in GetAllSearchFoldersCache: {0}", ex.Message), EventLogEntryType.Error)
            Return Enumerable.Empty(Of SearchFolder)()
        End Try
    End Function

    ''' <summary>
    ''' Skips the cache and pulls every search in pages of 500, with the page count taken from
    ''' GetAllSearchesCount before the loop starts.
    ''' </summary>
    Public Function GetAllSearches() As IEnumerable(Of Search) Implements IControlCenterDAL.GetAllSearches
        Dim ReturnValue As New List(Of Search)
        Try
            'For LTSF-13891, reduce each query to 500 rows at a time to reduce the load on the database (and reduce the time it takes to complete queries).
            Dim chunkSize As Integer = 500
            ' The division yields a Double, so Ceiling rounds partial pages up: 1,234 searches
            ' gives 1234 / 500 = 2.468, so 3 pages. A count of 0 gives 0 pages, the loop never
            ' runs and an empty list is returned.
            Dim totalPages As Integer = Convert.ToInt32(Math.Ceiling(GetAllSearchesCount() / chunkSize))
            For i As Integer = 1 To totalPages
                Dim searches As IEnumerable(Of Search) = Nothing
                'Do NOT Cache "All Searches"
                searches = SearchRepo.GetAll(New RepositoryQueryOptions() With {
                        .PageSize = chunkSize,
                        .Page = i
                    })
                ' Pages are requested from 1 upward and appended in that order; the page count is
                ' fixed before the loop, so it reflects the count at that moment.
                ReturnValue.AddRange(searches)
            Next
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in '{0}' performing '{1}'. Message: {2}", Filename, "GetAllSearches", ex.Message), EventLogEntryType.Error)
            ' A failure on any page discards the pages already gathered and returns an empty
            ' sequence.
            Return Enumerable.Empty(Of Search)()
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Counts searches by fetching only the id field with PageSize -1 and counting the returned
    ''' rows; it has no Try, so a failure reaches the caller, which for GetAllSearches is caught
    ''' there.
    ''' </summary>
    Public Function GetAllSearchesCount() As Integer Implements IControlCenterDAL.GetAllSearchesCount
        Dim queryOptions As New RepositoryQueryOptions() With {
            .IncludedFields = New List(Of String) From {"id"},
            .PageSize = -1
        }

        Dim searches As IEnumerable(Of Search) = SearchRepo.GetAll(queryOptions)

        Return searches.Count()
    End Function

    Public Function GetSearch(ByVal id As Integer) As Search Implements IControlCenterDAL.GetSearch
        ' The integer id is sent as a string key with the shared _genericQueryOptions; there is no
        ' Try, so a repository failure reaches the caller.
        Return SearchRepo.GetById(id.ToString(), _genericQueryOptions)
    End Function

    Public Function GetSearches(searchIds As IEnumerable(Of Integer)) As IEnumerable(Of Search) Implements IControlCenterDAL.GetSearches
        ' A Nothing or empty id list short-circuits with a warning and an empty result, so no
        ' repository call is made.
        If searchIds Is Nothing OrElse searchIds.Count() < 1 Then
            g_Logger.LogEvent(String.Format("Issue found in '{0}' performing method '{1}'. Input collection must contain at least one value. Returning empty collection.", Filename, "GetSearchesAsync"), EventLogEntryType.Warning)
            Return Enumerable.Empty(Of Search)()
        End If
        Try
            Dim searches As New List(Of Search)

            'Approach this like GetAllSearches.  Since we are pulling a lot of rows...break it down into pages.
            Dim chunkSize As Integer = 500
            ' Pages follow the number of requested ids, not a server count: 1,200 ids gives
            ' Ceiling(2.4) = 3 pages.
            Dim totalPages As Integer = Convert.ToInt32(Math.Ceiling(searchIds.Count() / chunkSize))
            ' The repository takes string keys, so the integer ids are converted once, outside the
            ' loop.
            Dim stringSearchIds As List(Of String) = searchIds.Select(Function(convert) convert.ToString()).ToList()

            For i As Integer = 1 To totalPages
                ' Each request sends the whole id list with a page number, and the repository
                ' pages the matching results.
                searches.AddRange(SearchRepo.GetByIds(stringSearchIds, New RepositoryQueryOptions() With {
                        .PageSize = chunkSize,
                        .Page = i
                    }))
            Next

            Dim orderedSearches As List(Of Search) = searches
            ' OrderBy is deferred, so sorting by ascending Id runs when the caller enumerates the
            ' result, after this method has returned.
            Return orderedSearches.OrderBy(Function(order) order.Id)
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in '{0}' performing '{1}'. Message: {2}", Filename, "GetSearches", ex.Message), EventLogEntryType.Error)
            Return Enumerable.Empty(Of Search)()
        End Try
    End Function

    Public Function GetSearchesForFolder(ByVal folderId As Integer) As IEnumerable(Of Search) Implements IControlCenterDAL.GetSearchesForFolder
        Try
            Dim searches As New List(Of Search)

            'Approach this like GetAllSearches.  Since we are pulling ALL searches...break it down into pages.
            Dim chunkSize As Integer = 500
            ' The folder's search count sets the page count; a folder with no searches gives 0
            ' pages and an empty result.
            Dim totalPages As Integer = Convert.ToInt32(Math.Ceiling(GetSearchCountForFolder(folderId) / chunkSize))

            For i = 1 To totalPages
                searches.AddRange(SearchRepo.GetAll(New RepositoryQueryOptions() With {
                        .Condition = Expression.Create(String.Format("FolderId eq {0}", folderId)),
                        .PageSize = chunkSize,
                        .Page = i
                    }))
            Next

            Dim orderedSearches As List(Of Search) = searches
            Return orderedSearches.OrderBy(Function(order) order.Id)
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in '{0}' performing '{1}'. Message: {2}", Filename, "GetSearchesForFolder", ex.Message), EventLogEntryType.Error)
            Return Enumerable.Empty(Of Search)()
        End Try
    End Function

    ''' <summary>
    ''' Works like GetAllSearchesCount: it fetches only ids, with PageSize -1, under a filter on the
    ''' folder id, then counts the rows. There is no Try here, so callers such as
    ''' GetSearchesForFolder handle any failure.
    ''' </summary>
    Public Function GetSearchCountForFolder(ByVal folderId As Integer) As Integer Implements IControlCenterDAL.GetSearchCountForFolder
        Dim queryOptions As New RepositoryQueryOptions() With {
            .IncludedFields = New List(Of String) From {"id"},
            .PageSize = -1
        }

        queryOptions.Condition = Expression.Create(String.Format("folderId eq {0}", folderId))

        Dim searches As IEnumerable(Of Search) = SearchRepo.GetAll(queryOptions)

        Return searches.Count()
    End Function

    ''' <summary>
    ''' Two passes: the first lists every group id to size the paging, the second fetches full
    ''' groups in pages of 100.
    ''' </summary>
    Public Function GetAllGroups() As IEnumerable(Of Group) Implements IControlCenterDAL.GetAllGroups
        'Data for group interops does not need to immediately return fresh results, everything requried (lastknowip and on maint) is handled via OnDemandData in GroupInterop:Refill
        Try
            Dim _allGroups As New List(Of Group)
            Dim _chunkSize As Integer = 100
            Dim _groupOptions As New RepositoryQueryOptions() With {.PageSize = -1}
            _groupOptions.IncludedFields.Add("id")
            ' Only the id field is requested, to keep the sizing query small.
            Dim _allGroupIdsResult = GroupRepository.GetAll(_groupOptions).Select(Function(x) x.Id)
            ' With no group ids the paged pass is skipped entirely.
            If _allGroupIdsResult Is Nothing OrElse _allGroupIdsResult.Count = 0 Then Return Enumerable.Empty(Of Group)()
            Dim _allGroupIds As IEnumerable(Of String) = _allGroupIdsResult
            ' 250 ids gives 250 / 100 = 2.5, rounded up to 3 pages.
            Dim _totalGroupPages As Integer = Convert.ToInt32(Math.Ceiling(_allGroupIds.Count() / _chunkSize))
            'Iterate each page and retrieve results.
            Dim _groupqueryOptions As New RepositoryQueryOptions With {
                .PageSize = _chunkSize
            }

            For i As Integer = 1 To _totalGroupPages
                ' One options object is reused across pages, and only its Page value changes on
                ' each pass.
                _groupqueryOptions.Page = i

                ' These page queries set no IncludedFields, so full group records are returned,
                ' unlike the id-only sizing query.
                Dim _pagedGroups = GroupRepository.GetAll(_groupqueryOptions)

                _allGroups.AddRange(_pagedGroups)
            Next

            ' Groups come back in page order, unsorted.
            Return _allGroups
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in '{0}' performing '{1}'. Message: {2}", Filename, "GetAllGroups", ex.Message), EventLogEntryType.Error)
            Return Enumerable.Empty(Of Group)
        End Try
    End Function

    Public Function GetAllGroupsCache() As IEnumerable(Of Group) Implements IControlCenterDAL.GetAllGroupsCache
        Try
            ' Any cache failure is logged and yields an empty sequence.
            Return _repoCache.GetAllCached(Of Group)()
        Catch ex As Exception
            g_Logger.LogEvent("Unable to perform GetAllGroupsCache with REST-API call. Message: " & ex.Message, EventLogEntryType.Error)
            Return Enumerable.Empty(Of Group)()
        End Try
    End Function

    Public Function GetUserAvatar(ByVal userId As Integer) As Byte() Implements IControlCenterDAL.GetUserAvatar
        Try
            ' GetById runs on the thread pool and .Result blocks until it ends; a failure surfaces
            ' as an AggregateException, which LogException records whole.
            Dim avatar As UserAvatar = Task.Run(Function() As Task(Of UserAvatar)
                                                    Return UserAvatarRepo.GetById(userId)
                                                End Function).Result
            ' The null-conditional returns Nothing when no avatar record exists, rather than
            ' throwing.
            Return avatar?.FileData
        Catch ex As Exception
            g_Logger.LogException(ex)
            Return Nothing
        End Try
    End Function

    Public Function GetUserContextSwitching(ByVal userId As Integer) As Boolean Implements IControlCenterDAL.GetUserContextSwitching
        Try
            ' A Static local is initialised once and keeps the setting name across calls.
            Static ContextSwitching As String = "ContextSwitching"
            Dim setting As UserSetting = UserSettingsRepo.GetUserSetting(userId, ContextSwitching)

            If setting IsNot Nothing Then
                ' Convert.ToBoolean accepts "True" or "False" in any case; any other stored text
                ' throws and lands in the Catch, which returns False.
                Return Convert.ToBoolean(setting.SettingValue)
            End If

            ' A missing setting defaults to True, while a read failure returns False, so the two
            ' cases give different answers.
            Return True
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in '{0}' performing '{1}'. Message: {2}", Filename, "GetUserContextSwitching", ex.Message), EventLogEntryType.Error)
            Return False
        End Try
    End Function

    Public Function GetUserLaunchCommandConsole(ByVal userId As Integer) As Boolean Implements IControlCenterDAL.GetUserLaunchCommandConsole
        Try
            Static AutoLaunchCommandConsole As String = "AutoLaunchCommandConsole"
            Dim setting As UserSetting = UserSettingsRepo.GetUserSetting(userId, AutoLaunchCommandConsole)

            If setting IsNot Nothing Then
                Return Convert.ToBoolean(setting.SettingValue)
            End If

            ' A missing setting and a failed read both give False.
            Return False
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in '{0}' performing '{1}'. Message: {2}", Filename, "GetUserLaunchCommandConsole", ex.Message), EventLogEntryType.Error)
            Return False
        End Try
    End Function

    Public Function GetUserTheme(ByVal userId As Integer) As Integer Implements IControlCenterDAL.GetUserTheme
        Try
            Static GlobalTheme As String = "GlobalTheme"
            Dim setting As UserSetting = UserSettingsRepo.GetUserSetting(userId, GlobalTheme)

            If setting IsNot Nothing Then
                ' A non-numeric stored value throws here and falls to the Catch, which returns the
                ' same default of 1.
                Return Convert.ToInt32(setting.SettingValue)
            End If

            Return 1
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in '{0}' performing '{1}'. Message: {2}", Filename, "GetUserTheme", ex.Message), EventLogEntryType.Error)
            Return 1
        End Try
    End Function

    Public Sub SaveUserAvatar(ByVal userId As Integer, ByVal argFileName As String, ByVal argPath As String, ByVal fileData As Byte()) Implements IControlCenterDAL.SaveUserAvatar
        Throw New NotImplementedException("Not Implemented.")
    End Sub

    ''' <summary>
    ''' Reads the stored value, adds it when absent, returns early when unchanged, and otherwise
    ''' patches it. This keeps each call to at most one write.
    ''' </summary>
    Public Sub SaveUserContextSwitching(ByVal userId As Integer, ByVal enabled As Boolean) Implements IControlCenterDAL.SaveUserContextSwitching
        Try
            Static ContextSwitching As String = "ContextSwitching"
            Dim setting As UserSetting = UserSettingsRepo.GetUserSetting(userId, ContextSwitching)

            If setting Is Nothing Then
                ' The literal "True"/"False" text is stored, which Convert.ToBoolean reads back in
                ' GetUserContextSwitching.
                DoUserSettingAdd(userId, ContextSwitching, If(enabled = True, "True", "False"))
                Return
            End If

            ' When the stored value already equals the request, no write is sent.
            If Convert.ToBoolean(setting.SettingValue) = enabled Then
                Return
            End If

            DoUserSettingPatch(userId.ToString(), ContextSwitching, If(enabled = True, "True", "False"), RepositoryPatchOperationType.Replace)
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in '{0}' performing '{1}'. Message: {2}", Filename, "SaveUserContextSwitching", ex.Message), EventLogEntryType.Error)
        End Try
    End Sub

    Public Sub SaveUserLaunchCommandConsole(ByVal userId As Integer, ByVal enabled As Boolean) Implements IControlCenterDAL.SaveUserLaunchCommandConsole
        Try
            Static AutoLaunchCommandConsole As String = "AutoLaunchCommandConsole"
            Dim setting As UserSetting = UserSettingsRepo.GetUserSetting(userId, AutoLaunchCommandConsole)

            If setting Is Nothing Then
                ' Same add-if-missing path as SaveUserContextSwitching, storing "True" or "False"
                ' text.
                DoUserSettingAdd(userId, AutoLaunchCommandConsole, If(enabled = True, "True", "False"))
                Return
            End If

            If Convert.ToBoolean(setting.SettingValue) = enabled Then
                Return
            End If

            DoUserSettingPatch(userId.ToString(), AutoLaunchCommandConsole, If(enabled = True, "True", "False"), RepositoryPatchOperationType.Replace)
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in '{0}' performing '{1}'. Message: {2}", Filename, "SaveUserLaunchCommandConsole", ex.Message), EventLogEntryType.Error)
        End Try
    End Sub

    Public Sub SaveUserTheme(ByVal userId As Integer, themeId As Integer) Implements IControlCenterDAL.SaveUserTheme
        Try
            Static GlobalTheme As String = "GlobalTheme"
            Dim setting As UserSetting = UserSettingsRepo.GetUserSetting(userId, GlobalTheme)

            If setting Is Nothing Then
                DoUserSettingAdd(userId, GlobalTheme, themeId.ToString())
                Return
            End If

            ' Stored text that is not an integer throws here, so the Catch logs it and no write
            ' happens.
            If Convert.ToInt32(setting.SettingValue) = themeId Then
                Return
            End If

            ' The theme id is passed as a boxed Integer, while the add path stores it as text.
            DoUserSettingPatch(userId.ToString(), GlobalTheme, themeId, RepositoryPatchOperationType.Replace)
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in '{0}' performing '{1}'. Message: {2}", Filename, "SaveUserTheme", ex.Message), EventLogEntryType.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new setting record and blocks on AddAsync; GetAwaiter().GetResult() rethrows the
    ''' original exception, not an AggregateException, so the caller's Catch logs its real message.
    ''' </summary>
    Private Sub DoUserSettingAdd(ByVal userId As Integer, settingName As String, value As String)
        Dim newSetting As New UserSetting()
        newSetting.SettingName = settingName
        newSetting.SettingValue = value
        newSetting.UserId = userId

        Dim addOptions As New RepositoryAddOptions
        ' Task.Run moves the async call off the calling thread before blocking on it.
        Task.Run(Function() UserSettingsRepo.AddAsync(newSetting, addOptions)).GetAwaiter().GetResult()
    End Sub

    Private Sub DoUserSettingPatch(ByVal userId As String, settingName As String, value As Object, patchType As RepositoryPatchOperationType)
        Dim patchOp As New RepositoryPatchOperation
        patchOp.PatchType = RepositoryPatchOperationType.Replace
        ' The replace targets the setting's "Value" path.
        patchOp.Path = "Value"
        patchOp.Value = value

        ' Blocks until the patch completes, so the caller's Try sees any failure directly.
        Task.Run(Function() UserSettingsRepo.PatchUserSettingAsync(userId, settingName, patchOp)).GetAwaiter().GetResult()
    End Sub

    ''' <summary>
    ''' Logs each inner exception's message at Information level by recursing down the chain,
    ''' bounded by the shared count field staying below 10.
    ''' </summary>
    Private Sub LogInnerException(ex As Exception)
        If ex.InnerException IsNot Nothing AndAlso count < 10 Then
            g_Logger.LogEvent(String.Format("Inner Message: {0}", ex.InnerException.Message), EventLogEntryType.Information)
            count += 1
            LogInnerException(ex.InnerException)
        End If

        'RESET
        count = 0
    End Sub

    Public Sub DeleteSchedule(ByVal id As Integer) Implements IControlCenterDAL.DeleteSchedule
        Try
            ' Blocks on the delete; a failure is only logged, so the caller gets no signal that
            ' the schedule remains.
            Task.Run(Function() ScheduleRepo.DeleteAsync(id.ToString(), New RepositoryDeleteOptions())).GetAwaiter().GetResult()
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in '{0}' performing '{1}'. Message: {2}", Filename, "DeleteSchedule", ex.Message), EventLogEntryType.Error)
        End Try
    End Sub

    Public Sub AuditAction(ByVal message As String, ByVal actionId As Integer, Optional ByVal id As Integer = 0, Optional ByVal undo As String = "") Implements IControlCenterDAL.AuditAction
        Try
            ' Input is rejected only when all four values are blank or below 1; any single usable
            ' value lets it through. For example, a message of "x" with actionId 0 still proceeds.
            If String.IsNullOrWhiteSpace(message) AndAlso String.IsNullOrWhiteSpace(undo) AndAlso actionId < 1 AndAlso id < 1 Then
                g_Logger.LogEvent("Control Center DAL revieved invalid data to audit. Unable to proceed with auditing action.", EventLogEntryType.Warning)
                Return
            End If
            ' The shared objdbCMD command object is handed to the audit call.
            g_Audit.AuditAction(message, actionId, id, objdbCMD, undo)
        Catch ex As Exception
            g_Logger.LogEvent("Control Center tried to audit an action but was unable to: " & ex.Message, EventLogEntryType.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Returns an empty string both for a blank table or id field and for a failed generation, so
    ''' callers cannot tell these apart.
    ''' </summary>
    Public Function GenerateBackupSql(ByVal table As String, ByVal id As Integer, ByVal idField As String) As String Implements IControlCenterDAL.GenerateBackupSql
        Dim ReturnValue As String = String.Empty
        Try
            If String.IsNullOrWhiteSpace(table) OrElse String.IsNullOrWhiteSpace(idField) Then
                g_Logger.LogEvent("Control Center DAL revieved invalid data to generate backup SQL. Unable to proceed with generation", EventLogEntryType.Warning)
                Return ReturnValue
            End If
            ' Generation and the database access go through modUtil with the shared objdbCMD.
            ReturnValue = modUtil.GenerateBackup(table, id, idField, objdbCMD)
        Catch ex As Exception
            g_Logger.LogEvent("Control Center tried to generate backup SQL but was unable to: " & ex.Message, EventLogEntryType.Warning)
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Same validation and empty-string results as GenerateBackupSql, calling the update variant
    ''' instead.
    ''' </summary>
    Public Function GenerateUpdateBackupSql(table As String, id As Integer, idField As String) As String Implements IControlCenterDAL.GenerateUpdateBackupSql
        Dim ReturnValue As String = String.Empty
        Try
            If String.IsNullOrWhiteSpace(table) OrElse String.IsNullOrWhiteSpace(idField) Then
                g_Logger.LogEvent("Control Center DAL revieved invalid data to generate update backup SQL. Unable to proceed with generation", EventLogEntryType.Warning)
                Return ReturnValue
            End If
            ReturnValue = modUtil.GenerateUpdateBackup(table, id, idField, objdbCMD)
        Catch ex As Exception
            g_Logger.LogEvent("Control Center tried to generate backup update SQL but was unable to: " & ex.Message, EventLogEntryType.Warning)
        End Try
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Blocks on the async call via Task.Run and .Result; with no Try, a failure reaches the caller
    ''' wrapped in an AggregateException.
    ''' </summary>
    Public Function GetUserClassClaimsListing(userClassId As Integer) As UserClassClaimsListing Implements IControlCenterDAL.GetUserClassClaimsListing

        Dim result = Task.Run(Function() As Task(Of UserClassClaimsListing)
                                  Return GetUserClassClaimsListingAsync(userClassId)
                              End Function).Result

        Return result
    End Function

    ''' <summary>
    ''' Same blocking pattern as GetUserClassClaimsListing, returning the listing produced by the
    ''' async update.
    ''' </summary>
    Public Function UpdateUserClassClaimsListing(entities As IEnumerable(Of UserClassWebExtension), userClassId As Integer) As UserClassClaimsListing Implements IControlCenterDAL.UpdateUserClassClaimsListing

        Dim result = Task.Run(Function() As Task(Of UserClassClaimsListing)
                                  Return UpdateUserClassClaimsListingAsync(entities, userClassId)
                              End Function).Result

        Return result
    End Function

    Public Function CreateNewGroup(ByVal parentId As Integer) As Integer Implements IControlCenterDAL.CreateNewGroup
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function CreateNewGroupAsync(parentId As Integer) As Task(Of Integer) Implements IControlCenterDAL.CreateNewGroupAsync
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Sub DeleteAgentTemplateAsync(ByVal id As Integer) Implements IControlCenterDAL.DeleteAgentTemplateAsync
        Throw New NotImplementedException("Not Implemented.")
    End Sub

    Public Sub DeleteCustomCommand(ByVal id As Integer) Implements IControlCenterDAL.DeleteCustomCommand
        Throw New NotImplementedException("Not Implemented.")
    End Sub

    Public Sub DeleteCustomCommandAsync(ByVal id As Integer) Implements IControlCenterDAL.DeleteCustomCommandAsync
        Throw New NotImplementedException("Not Implemented.")
    End Sub

    Public Function GetAgentTemplates() As List(Of ControlCenter.ViewModels.Dataviews.AgentTemplate) Implements IControlCenterDAL.GetAgentTemplates
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetAllComputerIdsForGroupIdAsync(ByVal groupId As Integer) As Task(Of List(Of Integer)) Implements IControlCenterDAL.GetAllComputerIdsForGroupIdAsync
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetConsoleIds(ByVal computerId As Integer) As IEnumerable(Of Integer) Implements IControlCenterDAL.GetConsoleIds
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetCustomCommands() As List(Of ControlCenter.ViewModels.Dataviews.CustomCommand) Implements IControlCenterDAL.GetCustomCommands
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetCustomCommandsAsync() As Task(Of List(Of ControlCenter.ViewModels.Dataviews.CustomCommand)) Implements IControlCenterDAL.GetCustomCommandsAsync
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetSchedules() As List(Of ControlCenter.ViewModels.Dataviews.Schedule) Implements IControlCenterDAL.GetSchedules
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Function GetUserFavorites(ByVal userId As Integer) As List(Of FavoriteCategoryItem) Implements IControlCenterDAL.GetUserFavorites
        Throw New NotImplementedException("Not Implemented.")
    End Function

End Class
