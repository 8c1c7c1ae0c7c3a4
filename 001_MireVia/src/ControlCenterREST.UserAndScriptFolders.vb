' Creates, renames, updates, deletes and lists user folders and script folders through
' repositories, and publishes a data event message after each successful change except the rename
' of nothing else. Create, rename and update go straight to the folder repositories, while listing
' and script-folder deletion go through RepoCache. A folder created here is put into RepoCache, so
' DeleteScriptFolderAsync can later find it with GetByIdCached. Some methods catch failures, log
' them and return False or an empty list; others let exceptions reach the caller.
#Region " ***** Imports ***** "

Imports System.Data.SqlClient
Imports System.Net.Sockets
Imports System.Runtime.Serialization.Formatters.Binary
Imports EvvaLin.ApplicationEvent
Imports EvvaLin.Extensions.CollectionExtensions
Imports EvvaLin.Interfaces
Imports EvvaLin.Repositories

#End Region ' Imports

Partial Public Class ControlCenterREST
    Implements IControlCenterDAL

#Region " User Folder Repository "

    ''' <summary>
    ''' Exceptions from the repository are not caught here, and no event is published if the add
    ''' fails.
    ''' </summary>
    Public Async Function CreateUserFolderAsync(model As EvvaLin.Models.UserFolder) As Task(Of EvvaLin.Models.UserFolder) Implements IControlCenterDAL.CreateUserFolderAsync
        Dim userFolder As EvvaLin.Models.UserFolder = Await UserFolderRepo.AddAsync(model, New RepositoryAddOptions)

        MessageService.Publish(New MireVia.MessagingService.Events.DataEvents.ObjectCreatedEventMessage(Of EvvaLin.Models.UserFolder)(userFolder, Nothing))

        Return userFolder
    End Function

    Public Async Function DeleteUserFolderAsync(id As String) As Task(Of Boolean) Implements IControlCenterDAL.DeleteUserFolderAsync
        Try
            ' The audit runs before the delete, so the backup SQL is built while the row still
            ' exists. A non-numeric id makes Convert.ToInt32 throw here, which returns False
            ' before anything is deleted.
            AuditAction("Delete User Folder", 74, Convert.ToInt32(id), GenerateBackupSql("UserFolders", Convert.ToInt32(id), "FolderId"))

            Await UserFolderRepo.DeleteAsync(id, New RepositoryDeleteOptions, Nothing)

            ' The message carries a new UserFolder holding only the Id, because the deleted folder
            ' was never loaded.
            MessageService.Publish(New MireVia.MessagingService.Events.DataEvents.ObjectDeletedEventMessage(Of EvvaLin.Models.UserFolder)(New EvvaLin.Models.UserFolder With {.Id = id.ToString}, Nothing))

            Return True
        Catch
            Return False
        End Try
    End Function

#End Region ' User Folder Repository

#Region " Script Folder Repository "

    Public Async Function RenameScriptFolderAsync(id As Integer, newName As String) As Task Implements IControlCenterDAL.RenameScriptFolderAsync
        ' Nothing is caught in this method, so a failed lookup or update reaches the caller and no
        ' message is published.
        Dim folder As EvvaLin.Models.ScriptFolder = Await ScriptFolderRepo.GetByIdAsync(id.ToString, New RepositoryQueryOptions)

        folder.Name = newName

        Await ScriptFolderRepo.UpdateAsync(folder, New RepositoryUpdateOptions)

        MessageService.Publish(Of MireVia.MessagingService.Interfaces.IObjectModifiedEventMessage(Of EvvaLin.Models.ScriptFolder))(New MireVia.MessagingService.Events.DataEvents.ObjectModifiedEventMessage(Of EvvaLin.Models.ScriptFolder)(folder, Nothing))
    End Function

    Public Async Function GetAllScriptFoldersAsync() As Task(Of IEnumerable(Of EvvaLin.Models.ScriptFolder)) Implements IControlCenterDAL.GetAllScriptFoldersAsync
        Try
            ' Cached ScriptFolder entries are cleared first, so the list is read again rather than
            ' taken from entries cached earlier.
            RepoCache.ClearCacheEntity(Of EvvaLin.Models.ScriptFolder)()

            Return Await RepoCache.GetAllAsync(Of EvvaLin.Models.ScriptFolder)(_genericQueryOptions)
        Catch ex As Exception
            g_Logger.LogEvent("Unable to perform GetAllScriptFoldersAsync with REST-API call. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
            ' On failure the error is logged and an empty sequence is returned, so callers can
            ' enumerate the result without a null check.
            Return Enumerable.Empty(Of EvvaLin.Models.ScriptFolder)()
        End Try
    End Function

    Public Async Function CreateAndReturnScriptFolderAsync(name As String, Optional parentId As Integer = 0) As Task(Of EvvaLin.Models.ScriptFolder) Implements IControlCenterDAL.CreateAndReturnScriptFolderAsync
        ' Calling without parentId stores the string "0" as ParentId.
        Dim folder As New EvvaLin.Models.ScriptFolder With {.Name = name, .ParentId = parentId.ToString}
        Dim repoOptions As New RepositoryAddOptions

        Dim newFolder As EvvaLin.Models.ScriptFolder = Await ScriptFolderRepo.AddAsync(folder, repoOptions)

        ' Caching the returned folder lets DeleteScriptFolderAsync find it later with
        ' GetByIdCached.
        RepoCache.CacheEntity(newFolder)

        MessageService.Publish(Of MireVia.MessagingService.Interfaces.IObjectCreatedEventMessage(Of EvvaLin.Models.ScriptFolder))(New MireVia.MessagingService.Events.DataEvents.ObjectCreatedEventMessage(Of EvvaLin.Models.ScriptFolder)(newFolder, Nothing))

        Return newFolder
    End Function

    Public Async Function DeleteScriptFolderAsync(folderId As Integer) As Task(Of Boolean) Implements IControlCenterDAL.DeleteScriptFolderAsync
        Try
            ' The folder is read before the delete, so the published message can carry its data as
            ' it stood before removal.
            Dim folder As EvvaLin.Models.ScriptFolder = RepoCache.GetByIdCached(Of EvvaLin.Models.ScriptFolder)(folderId.ToString)

            Await RepoCache.DeleteAsync(Of EvvaLin.Models.ScriptFolder)(folderId.ToString, _deleteQueryOptions)

            MessageService.Publish(Of MireVia.MessagingService.Interfaces.IObjectModifiedEventMessage(Of EvvaLin.Models.ScriptFolder))(New MireVia.MessagingService.Events.DataEvents.ObjectModifiedEventMessage(Of EvvaLin.Models.ScriptFolder)(folder, Nothing))

            Return True
        Catch ex As Exception
            g_Logger.LogEvent("Unable to perform DeleteScriptFolderAsync with REST-API call. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
            Return False
        End Try
    End Function

    Public Async Function UpdateScriptFolderAsync(scriptFolder As EvvaLin.Models.ScriptFolder) As Task Implements IControlCenterDAL.UpdateScriptFolderAsync
        Try
            ' The message publishes the object returned by the repository, not the argument that
            ' was passed in.
            Dim folder As EvvaLin.Models.ScriptFolder = Await ScriptFolderRepo.UpdateAsync(scriptFolder, New RepositoryUpdateOptions)

            MessageService.Publish(Of MireVia.MessagingService.Interfaces.IObjectModifiedEventMessage(Of EvvaLin.Models.ScriptFolder))(New MireVia.MessagingService.Events.DataEvents.ObjectModifiedEventMessage(Of EvvaLin.Models.ScriptFolder)(folder, Nothing))
        Catch ex As Exception
            ' The error is only logged, so the caller gets a completed task with no sign that the
            ' update failed.
            g_Logger.LogEvent("Unable to perform UpdateScriptFolderAsync with REST-API call. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try
    End Function

#End Region ' Script Folder Repository

End Class
