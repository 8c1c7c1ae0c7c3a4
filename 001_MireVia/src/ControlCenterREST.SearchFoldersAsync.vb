' Serves the search-folder and data-view calls of the control-center data layer through repository
' objects. Writes publish a created, modified or deleted event message only after the repository
' call returns. Most read methods catch errors, log them and return an empty sequence or False.
' The count, single-fetch, create and update methods have no handler, so their exceptions reach
' the caller.
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports System.Threading.Tasks
Imports MireVia.Database
Imports MireVia.MessagingService.Interfaces
Imports MireVia.MessagingService.Events.DataEvents

Partial Public Class ControlCenterREST

    Implements IControlCenterDAL

    Public Async Function DeleteDataviewAsync(dataView As DataView) As Task(Of Boolean) Implements IControlCenterDAL.DeleteDataviewAsync
        Try
            ' The delete runs first, so if it throws, no deletion event is published and the
            ' method returns False.
            Await _dataviewRepo.DeleteAsync(dataView.Id, _deleteQueryOptions, Nothing)
            MessagingService.MessagingService.Instance.Publish(New ObjectDeletedEventMessage(Of DataView)(dataView, Nothing))

            Return True

        Catch ex As Exception
            ' Only the exception message is logged; the caller just sees False.
            g_Logger.LogEvent($"Unable to perform DeleteDataviewAsync with REST-API call. Message: {ex.Message}", EventLogEntryType.Error, 1, False)

            Return False
        End Try
    End Function

    Public Async Function GetAllSearchFoldersAsync() As Task(Of IEnumerable(Of SearchFolder)) Implements IControlCenterDAL.GetAllSearchFoldersAsync
        Try
            ' This reads through _repoCache rather than SearchFolderRepo, unlike the other
            ' search-folder methods here.
            Return Await _repoCache.GetAllAsync(Of SearchFolder)(_genericQueryOptions)

        Catch ex As Exception
            g_Logger.LogEvent($"Error in GetAllSearchFoldersAsync: {ex.Message}", EventLogEntryType.Error, 1, False)

            Return Enumerable.Empty(Of SearchFolder)
        End Try
    End Function

    Public Async Function GetAllSearchFoldersCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllSearchFoldersCountAsync
        ' Only the id field is requested, since the result is used just for its item count.
        Dim queryOptions As New RepositoryQueryOptions With {
            .IncludedFields = New List(Of String) From {"id"},
            .PageSize = -1
        }
        Dim searchFolders = Await SearchFolderRepo.GetAllAsync(queryOptions)

        Return searchFolders.Count
    End Function

    Public Async Function GetSearchFolderAsync(folderId As Integer) As Task(Of SearchFolder) Implements IControlCenterDAL.GetSearchFolderAsync
        ' The repository looks up the id as a string, so the integer is converted first.
        Return Await SearchFolderRepo.GetByIdAsync(folderId.ToString, _genericQueryOptions)
    End Function

    Public Async Function GetSearchFoldersAsync(folderIds As IEnumerable(Of Integer)) As Task(Of IEnumerable(Of SearchFolder)) Implements IControlCenterDAL.GetSearchFoldersAsync
        ' A null or empty input logs a warning and returns an empty sequence without calling the
        ' repository.
        If folderIds Is Nothing OrElse folderIds.Count < 1 Then
            g_Logger.LogEvent($"Issue found in '{Filename}' performing method '{NameOf(GetSearchFoldersAsync)}'. Input collection must contain at least one value. Returning empty collection.", EventLogEntryType.Warning, 1, False)

            Return Enumerable.Empty(Of SearchFolder)
        End If

        Try
            Dim batchSize = 500
            ' The VB "/" operator divides as a double before rounding up, so 1200 ids give 1200 /
            ' 500 = 2.4, which becomes 3 batches for pages 1, 2 and 3.
            Dim totalBatches = Convert.ToInt32(Math.Ceiling(folderIds.Count / batchSize))
            Dim folderIdsList = folderIds.Select(Function(convert) convert.ToString).ToList
            Dim searchFolderTasks As New List(Of Task(Of IEnumerable(Of SearchFolder)))
            For batchIndex As Integer = 1 To totalBatches
                Dim queryOptions As New RepositoryQueryOptions With {
                    .PageSize = batchSize,
                    .Page = batchIndex
                }
                ' Each request sends the whole id list and relies on Page and PageSize to pick its
                ' slice of the results.
                searchFolderTasks.Add(SearchFolderRepo.GetByIdsAsync(folderIdsList, queryOptions))
            Next
            ' All page requests run at once, and the first failure goes to the Catch block, which
            ' returns an empty sequence.
            Dim searchFolders = Await Task.WhenAll(searchFolderTasks)
            ' Pages are joined and sorted by Id, so the output order does not depend on the input
            ' order.
            Return searchFolders.SelectMany(Function(items) items).OrderBy(Function(order) order.Id)

        Catch ex As Exception
            g_Logger.LogEvent($"Error in '{Filename}' performing '{NameOf(GetSearchFoldersAsync)}'. Message: {ex.Message}", EventLogEntryType.Error, 1, False)

            Return Enumerable.Empty(Of SearchFolder)
        End Try
    End Function

    Public Async Function CreateSearchFolderAsync(model As SearchFolder) As Task(Of SearchFolder) Implements IControlCenterDAL.CreateSearchFolderAsync
        Dim newSearchFolder = Await SearchFolderRepo.AddAsync(model, New RepositoryAddOptions())
        ' The event carries the object the repository returned, not the input model.
        MessageService.Publish(Of IObjectCreatedEventMessage(Of SearchFolder))(New ObjectCreatedEventMessage(Of SearchFolder)(newSearchFolder, Nothing))

        Return newSearchFolder
    End Function

    Public Async Function UpdateSearchFolderAsync(model As SearchFolder) As Task(Of SearchFolder) Implements IControlCenterDAL.UpdateSearchFolderAsync
        Dim updatedSearchFolder = Await SearchFolderRepo.UpdateAsync(model, New RepositoryUpdateOptions())
        ' Any exception from UpdateAsync propagates before the event is published.
        MessageService.Publish(Of IObjectModifiedEventMessage(Of SearchFolder))(New ObjectModifiedEventMessage(Of SearchFolder)(updatedSearchFolder, Nothing))

        Return updatedSearchFolder
    End Function

End Class
