' Provides the search and search-folder operations of the control-center data layer by handing
' each call to SearchRepo or SearchFolderRepo. Bulk reads first work out how many 500-item pages
' are needed, start every page request at once, await them together with Task.WhenAll, then
' flatten the pages and sort them by Id. Deletion turns any failure into False, and bulk-read
' failures are logged through g_Logger and return an empty sequence. Single-item reads, creation
' and counting let exceptions reach the caller.
Imports EvvaLin.Controls
Imports EvvaLin.Extensions
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports QuateNia
Imports EvvaLin.Data.APIParameters

Partial Public Class ControlCenterREST
    Implements IControlCenterDAL

    Public Async Function DeleteSearchFolderAsync(id As Integer) As Task(Of Boolean) Implements IControlCenterDAL.DeleteSearchFolderAsync
        Try
            Await SearchFolderRepo.DeleteAsync(id.ToString(), New RepositoryDeleteOptions())
            ' The deletion event is published only after the repository delete finishes, and it
            ' carries a new SearchFolder holding just the Id rather than the removed record.
            MessageService.Publish(New MireVia.MessagingService.Events.DataEvents.ObjectDeletedEventMessage(Of SearchFolder)(New SearchFolder With {.Id = id.ToString()}, Nothing))
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    Public Async Function GetAllSearchesAsync() As Task(Of IEnumerable(Of Search)) Implements IControlCenterDAL.GetAllSearchesAsync
        Try
            Dim pageSize As Integer = 500
            ' The page count comes from a separate query that reads every search id in one
            ' request.
            Dim totalItems As Integer = Await GetAllSearchesCountAsync()
            ' Example: 1201 searches give 1201 / 500 = 2.402, rounded up to 3 pages, while zero
            ' searches give zero pages, so no request is made and an empty sequence is returned.
            Dim numPages As Integer = Convert.ToInt32(Math.Ceiling(totalItems / pageSize))
            Dim searchTasks As New List(Of Task(Of IEnumerable(Of Search)))
            For i As Integer = 1 To numPages
                searchTasks.Add(SearchRepo.GetAllAsync(New RepositoryQueryOptions With {.PageSize = pageSize, .Page = i}))
            Next
            Dim searchResults As IEnumerable(Of Search)() = Await Task.WhenAll(searchTasks)
            ' Pages are joined and then sorted by Id, so callers get one ordering across all
            ' pages.
            Return searchResults.SelectMany(Function(items) items).OrderBy(Function(order) order.Id)
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in '{0}' performing '{1}'. Message: {2}", Filename, "GetAllSearchesAsync", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
        Return Enumerable.Empty(Of Search)
    End Function

    Public Async Function GetAllSearchesCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllSearchesCountAsync
        ' Only the id field is requested to keep the query small. The count is accurate only if a
        ' PageSize of -1 returns every search.
        Dim allSearches = Await SearchRepo.GetAllAsync(New RepositoryQueryOptions With {.IncludedFields = New List(Of String)({"id"}), .PageSize = -1})
        Return allSearches.Count
    End Function

    Public Async Function GetSearchAsync(id As Integer) As Task(Of Search) Implements IControlCenterDAL.GetSearchAsync
        ' Uses the shared _genericQueryOptions, and any repository exception passes straight to
        ' the caller.
        Return Await SearchRepo.GetByIdAsync(id.ToString(), _genericQueryOptions)
    End Function

    Public Async Function GetSearchesAsync(searchIds As IEnumerable(Of Integer)) As Task(Of IEnumerable(Of Search)) Implements IControlCenterDAL.GetSearchesAsync
        ' A Nothing or empty input is logged as a warning and returns an empty sequence instead of
        ' throwing.
        If searchIds Is Nothing OrElse searchIds.Count() < 1 Then
            g_Logger.LogEvent(String.Format("Issue found in '{0}' performing method '{1}'. Input collection must contain at least one value. Returning empty collection.", Filename, "GetSearchesAsync"), EventLogEntryType.Warning, 1, False)
            Return Enumerable.Empty(Of Search)
        End If
        Try
            Dim pageSize As Integer = 500
            Dim totalItems As Integer = searchIds.Count
            Dim numPages As Integer = Convert.ToInt32(Math.Ceiling(totalItems / pageSize))
            Dim searchIdsStr As List(Of String) = searchIds.Select(Function(convert) convert.ToString).ToList
            Dim searchTasks As New List(Of Task(Of IEnumerable(Of Search)))
            For i As Integer = 1 To numPages
                ' Each page request receives the full id list, and Page with PageSize selects
                ' which block of matches it returns. For example, 750 ids give 2 pages, covering
                ' matches 1–500 and 501–750.
                searchTasks.Add(SearchRepo.GetByIdsAsync(searchIdsStr, New RepositoryQueryOptions With {.PageSize = pageSize, .Page = i}))
            Next
            Dim searchResults As IEnumerable(Of Search)() = Await Task.WhenAll(searchTasks)
            Return searchResults.SelectMany(Function(items) items).OrderBy(Function(order) order.Id)
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in '{0}' performing '{1}'. Message: {2}", Filename, "GetSearchesAsync", ex.Message), EventLogEntryType.Error, 1, False)
        End Try
        Return Enumerable.Empty(Of Search)
    End Function

    Public Async Function CreateSearchAsync(model As Search) As Task(Of Search) Implements IControlCenterDAL.CreateSearchAsync
        ' Returns whatever the repository gives back for the added model, with no exception
        ' handling.
        Return Await SearchRepo.AddAsync(model, New RepositoryAddOptions)
    End Function

End Class
