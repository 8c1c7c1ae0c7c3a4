' Maps the control center data interface's search, group and group-membership calls onto EvvaLin
' repositories. To list a folder's searches, the code first counts them, then runs one paged query
' per page at the same time and merges the results by Id. Delete, the folder listing and the group
' listing log errors and return False or an empty sequence. Update, count and the membership
' creates let exceptions reach the caller.
Imports System.Threading
Imports Interfaces
Imports EvvaLin.Models

Partial Public Class ControlCenterREST
    Implements IControlCenterDAL

#Region "Searches"
    ''' <summary>
    ''' The integer id is passed to the repository as its string form; True means only that
    ''' DeleteAsync finished without throwing.
    ''' </summary>
    Public Async Function DeleteSearchAsync(id As Integer) As Task(Of Boolean) Implements IControlCenterDAL.DeleteSearchAsync
        Try
            Await SearchRepo.DeleteAsync(id.ToString(), New EvvaLin.Repositories.RepositoryDeleteOptions)
            Return True
        Catch ex As Exception
            g_Logger.LogEvent($"Error in '{Filename}' performing '{NameOf(DeleteSearchAsync)}'. Message: {ex.Message}", EventLogEntryType.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Implements UpdateSearchAsync. Unlike delete, exceptions reach the caller.
    ''' </summary>
    Public Async Function UpdateSearchAsync(model As EvvaLin.Models.Search) As Task(Of EvvaLin.Models.Search) Implements IControlCenterDAL.UpdateSearchAsync
        Return Await SearchRepo.UpdateAsync(model, _genericUpdateOptions)
    End Function

    Public Async Function GetSearchesForFolderAsync(folderId As Integer) As Task(Of IEnumerable(Of EvvaLin.Models.Search)) Implements IControlCenterDAL.GetSearchesForFolderAsync
        Try
            Dim itemsPerPage = 500
            Dim SearchCount = Await GetSearchCountForFolderAsync(folderId)
            ' VB "/" divides as Double, so 1,201 searches gives 2.402, which rounds up to 3 pages
            ' of 500; a count of 0 gives 0 pages, no queries and an empty result.
            Dim pageCount = Convert.ToInt32(Math.Ceiling(SearchCount / itemsPerPage))
            Dim tasks As New List(Of Task(Of IEnumerable(Of EvvaLin.Models.Search)))
            ' Page numbers start at 1, and every page uses the same folder condition as the count.
            For i = 1 To pageCount
                tasks.Add(SearchRepo.GetAllAsync(New EvvaLin.Repositories.RepositoryQueryOptions() With {
                     .Condition = EvvaLin.Repositories.Expression.Create($"SearchFolder.Id eq {folderId}"),
                     .PageSize = itemsPerPage,
                     .Page = i
                     }))
            Next
            ' A failure in any page query surfaces here, and the handler then returns an empty
            ' sequence rather than partial results.
            Dim SearchResults = Await Task.WhenAll(tasks)
            ' Sorting by Id gives one order across the merged pages.
            Return SearchResults.SelectMany(Function(items) items).OrderBy(Function(order) order.Id)
        Catch EX As Exception
            g_Logger.LogEvent($"Error in '{Filename}' performing '{NameOf(GetSearchesForFolderAsync)}'. Message: {EX.Message}", EventLogEntryType.Error)
            Return Enumerable.Empty(Of EvvaLin.Models.Search)
        End Try
    End Function


    Public Async Function GetSearchCountForFolderAsync(folderId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetSearchCountForFolderAsync
        ' Only the id field is requested, and the rows are counted after retrieval; there is no
        ' handler here, so callers see failures directly.
        Return (Await SearchRepo.GetAllAsync(New EvvaLin.Repositories.RepositoryQueryOptions() With {
        .IncludedFields = New List(Of String) From {"id"},
        .PageSize = -1,
        .Condition = EvvaLin.Repositories.Expression.Create($"SearchFolder.Id eq {folderId}")
        })).Count()
    End Function
#End Region

#Region "Groups"
    Public Async Function GetAllGroupsAsync() As Task(Of IEnumerable(Of Group)) Implements IControlCenterDAL.GetAllGroupsAsync
        Try
            Return Await _repoCache.GetAllAsync(Of Group)(_genericQueryOptions)
        Catch ex As Exception
            g_Logger.LogEvent("Unable to perform GetAllGroupsAsync with REST-API call. Message: " & ex.Message, EventLogEntryType.Error)
            Return Enumerable.Empty(Of Group)
        End Try
    End Function
#End Region

#Region "GroupComputer"
    Public Async Function CreateGroupComputerAsync(groupId As String, computerId As String) As Task(Of GroupComputer) Implements IControlCenterDAL.CreateGroupComputerAsync
        Return Await GroupComputerRepository.AddAsync(New GroupComputer With {.GroupId = groupId, .ComputerId = computerId}, New EvvaLin.Repositories.RepositoryAddOptions)
    End Function
#End Region

#Region "GroupContact"
    Public Async Function CreateGroupContactAsync(groupId As String, contactId As String) As Task(Of GroupContact) Implements IControlCenterDAL.CreateGroupContactAsync
        ' The explicit CancellationToken.None is why System.Threading is imported.
        Return Await GroupContactRepository.AddAsync(New GroupContact With {.GroupId = groupId, .ContactId = contactId}, New EvvaLin.Repositories.RepositoryAddOptions, CancellationToken.None)
    End Function
#End Region

End Class
