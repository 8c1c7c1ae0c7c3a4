' Implements the user and user-folder members of the control-center data interface by delegating
' to user, folder and cached repositories. Create, update and patch pass straight through to the
' user repository. Delete writes backup SQL, then deletes, then publishes a deletion message, and
' logs any failure as a False result. Listing a folder's users counts them first, then fetches
' every page at once and merges the pages. Folder updates publish a modification message once the
' repository returns.
Option Strict On
Option Explicit On

Imports EvvaLin.Models
Imports EvvaLin.Repositories

Partial Public Class ControlCenterREST
    Implements IControlCenterDAL

    Public Async Function CreateUserAsync(model As User) As Task(Of User) Implements IControlCenterDAL.CreateUserAsync
        Return Await UserRepo.AddAsync(model, New RepositoryAddOptions())
    End Function
    Public Async Function UpdateUserAsync(model As User) As Task(Of User) Implements IControlCenterDAL.UpdateUserAsync
        Return Await UserRepo.UpdateAsync(model, New RepositoryUpdateOptions(), Nothing)
    End Function
    Public Async Function DeleteUserAsync(id As String) As Task(Of Boolean) Implements IControlCenterDAL.DeleteUserAsync
        Try
            ' A non-numeric id throws here, so both backup and delete are skipped and the method
            ' returns False; the backup runs before the delete.
            GenerateBackupSql("User", Convert.ToInt32(id), "UserId")

            Await UserRepo.DeleteAsync(id, New RepositoryDeleteOptions(), Nothing)

            ' The delete has already succeeded, so a publish failure is only logged and the method
            ' still returns True.
            Try
                MessageService.Publish(New MessagingService.Events.DataEvents.ObjectDeletedEventMessage(Of User)(New User With {.Id = id.ToString()}, Nothing))
            Catch pubEx As Exception
                g_Logger.LogEvent($"Error in '{Filename}' performing '{NameOf(DeleteUserAsync)}' publish. Message: {pubEx.Message}", EventLogEntryType.Error, 1, False)
            End Try
            Return True
        Catch ex As Exception
            ' A failure in the backup or delete is logged and returns False.
            g_Logger.LogEvent($"Error in '{Filename}' performing '{NameOf(DeleteUserAsync)}'. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            Return False
        End Try
    End Function
    Public Async Function PatchUserAsync(id As String, patchOperations As IEnumerable(Of RepositoryPatchOperation)) As Task(Of User) Implements IControlCenterDAL.PatchUserAsync
        ' Both a null and an empty sequence are rejected, which means a patch always carries at
        ' least one operation.
        If patchOperations Is Nothing OrElse patchOperations.Count = 0 Then Throw New ArgumentNullException(NameOf(patchOperations))

        Dim options As New RepositoryPatchOptions
        options.Operations.AddRange(patchOperations)

        Return Await UserRepo.PatchAsync(id, options)
    End Function
    Public Async Function GetUsersForFolderAsync(folderId As Integer) As Task(Of IEnumerable(Of User)) Implements IControlCenterDAL.GetUsersForFolderAsync
        Try


            Dim pageSize = 50
            ' The page count is the ceiling of count divided by size, so 120 users gives 3 pages
            ' and 0 users gives 0 pages, which yields an empty result.
            Dim pagesTotal As Integer = Convert.ToInt32(Math.Ceiling(CDbl(Await GetUserCountForFolderAsync(folderId)) / CDbl(pageSize)))

            'Also return them in ascending order (need to keep the order of the original (current) page being displayed_
            Dim tasks = New List(Of Task(Of IEnumerable(Of User)))
            ' Pages are numbered from 1, and all page requests start before any is awaited.
            For page = 1 To pagesTotal
                tasks.Add(UserRepo.GetAllAsync(New RepositoryQueryOptions() With {.PageSize = pageSize, .Page = page, .Condition = Expression.Create(String.Format("Folder.UserFolderId eq {0}", folderId))}))
            Next

            ' The page results are flattened into one sequence, which is then ordered by Id.
            Return (Await Task.WhenAll(tasks)).SelectMany(Function(items) items).OrderBy(Function(order) order.Id)
        Catch ex As Exception
            ' A failure in the count or in any page request returns an empty list rather than a
            ' partial one.
            g_Logger.LogEvent($"Error in '{Filename}' performing '{NameOf(GetUsersForFolderAsync)}'. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            Return Enumerable.Empty(Of User)
        End Try
    End Function
    Public Async Function GetUserCountForFolderAsync(folderId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetUserCountForFolderAsync
        ' Only the userid field is requested, and the count is taken from the returned items.
        Return (Await UserRepo.GetAllAsync(New RepositoryQueryOptions() With {.PageSize = -1, .IncludedFields = New List(Of String) From {"userid"}, .Condition = Expression.Create(String.Format("Folder.UserFolderId eq {0}", folderId))})).Count()
    End Function
    Public Async Function GetAllUserFoldersAsync() As Task(Of IEnumerable(Of UserFolder)) Implements IControlCenterDAL.GetAllUserFoldersAsync
        ' Cached folders are cleared first so that this read does not return stale cached entries.
        _repoCache.ClearCacheEntity(Of UserFolder)()

        Return Await _repoCache.GetAllAsync(Of UserFolder)(_genericQueryOptions)
    End Function
    Public Async Function UpdateUserFolderAsync(model As UserFolder) As Task(Of UserFolder) Implements IControlCenterDAL.UpdateUserFolderAsync
        Dim ret = Await UserFolderRepo.UpdateAsync(model, New RepositoryUpdateOptions(), Nothing)
        ' This publish is not guarded, so its exception reaches the caller even though the update
        ' is already stored.
        MessageService.Publish(New MessagingService.Events.DataEvents.ObjectModifiedEventMessage(Of UserFolder)(ret, Nothing))
        Return ret
    End Function
End Class
