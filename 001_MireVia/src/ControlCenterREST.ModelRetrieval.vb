Imports EvvaLin.Repositories
Imports EvvaLin.Models
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports Automate.HttpClients
Imports EvvaLin.Repositories.REST
Imports System.Net.Http
Imports Newtonsoft.Json
Imports EvvaLin.Repositories.Common
Imports EvvaLin.BaseModels

Partial Public Class ControlCenterREST
    Implements IControlCenterDAL

#Region "Shared Repository Methods"

    ''' <summary>
    ''' Loads all ids first, then fetches the records in pages of pageSize in parallel and sorts
    ''' them on the client. Any failure is logged and yields an empty result. The sort is
    ''' deferred, so an exception from orderBy or idSelector while sorting surfaces only when
    ''' the caller enumerates, outside this Try.
    ''' </summary>
    Private Async Function RetrieveAllModelsAsync(Of TEntity As BaseModel)(repository As IRepository(Of TEntity), idSelector As Func(Of TEntity, String), Optional pageSize As Integer = 50, Optional pagedQueryOptions As RepositoryQueryOptions = Nothing, Optional orderBy As Func(Of TEntity, Object) = Nothing) As Task(Of IEnumerable(Of TEntity))
        Try
            Dim queryOptions = New RepositoryQueryOptions() With {.PageSize = -1}
            queryOptions.OrderBy = New OptionOrderBy("UserId", OptionOrderBy.OrderType.Ascending)
            If pagedQueryOptions IsNot Nothing AndAlso pagedQueryOptions.Condition IsNot Nothing Then
                ' The id query uses the same condition as the paged queries, so the ids cover
                ' only records the paged fetch would match.
                queryOptions.Condition = pagedQueryOptions.Condition.Clone
            End If

            ' Get the subset of data to retrieve all of the ids of this model type.
            Dim allTheIds = (Await repository.GetAllAsync(queryOptions)).Select(idSelector)

            ' Check to see if we got any data back and create a default empty object if we didn't.
            If allTheIds Is Nothing OrElse allTheIds.Count = 0 Then
                ' No ids means no paged requests are made.
                Return Enumerable.Empty(Of TEntity)()
            End If

            ' Determine the number of pages of data.
            ' Establish paged queries
            Dim taskCount As Integer = Convert.ToInt32(Math.Ceiling(allTheIds.Count / pageSize))
            If pagedQueryOptions Is Nothing Then
                pagedQueryOptions = New RepositoryQueryOptions
            End If
            ' The caller's options object gets this PageSize, and one instance is shared by
            ' every page request.
            pagedQueryOptions.PageSize = pageSize

            Dim pagedTaskList = New List(Of Task(Of IEnumerable(Of TEntity)))
            ' For example, 120 ids with pageSize 50 gives Ceiling(2.4) = 3 pages of 50, 50 and
            ' 20. A pageSize of 0 makes the count Infinity, so Convert.ToInt32 throws and the
            ' empty result is returned.
            For i As Integer = 1 To taskCount
                ' Every request starts before any is awaited, so the pages load concurrently.
                ' Page i holds ids (i-1)*pageSize up to i*pageSize-1.
                pagedTaskList.Add(repository.GetByIdsAsync( _
                                  allTheIds.Skip((i - 1) * pageSize).Take(pageSize), _
                                  pagedQueryOptions _
                                  ))
            Next

            ' Now wait for all of the IO calls to finish.
            Dim sortedResults = Await Task.WhenAll(pagedTaskList)

            ' The results come back as IEnumerable(Of IEnumerable(Of TEntity)), so flatten
            ' them into a single IEnumerable(Of TEntity).
            If orderBy IsNot Nothing Then
                ' NOTE: We have to do the orderBy client side because of limitations with the REST Api request.
                Return sortedResults.SelectMany(Function(x) x).OrderBy(orderBy)
            Else
                ' NOTE: We have to do the orderBy client side because of limitations with the REST Api request.
                Return sortedResults.SelectMany(Function(x) x).OrderBy(Function(x) idSelector(x))
            End If
        Catch ex As Exception
            ' A failure in any one page discards the pages that succeeded.
            g_Logger.LogEvent(String.Format("Unable to perform RetrieveAllModelsAsync(Of {0}) with REST-API call. Message: {1}", GetType(TEntity).ToString, ex.Message), EventLogEntryType.Error, 1)
        End Try

        Return Enumerable.Empty(Of TEntity)()
    End Function

    ''' <summary>
    ''' Same flow as RetrieveAllModelsAsync, but the pages are read through RepoCache.
    ''' </summary>
    Private Async Function RetrieveAllModelsThroughCacheAsync(Of TEntity As BaseModel)(repository As IRepository(Of TEntity), idSelector As Func(Of TEntity, String), Optional pageSize As Integer = 50, Optional pagedQueryOptions As RepositoryQueryOptions = Nothing, Optional orderBy As Func(Of TEntity, Object) = Nothing) As Task(Of IEnumerable(Of TEntity))
        Try
            Dim queryOptions = New RepositoryQueryOptions() With {.PageSize = -1}
            ' Only the id field is fetched in this phase, so idSelector must read nothing
            ' else.
            queryOptions.IncludedFields.Add("id")
            If pagedQueryOptions IsNot Nothing AndAlso pagedQueryOptions.Condition IsNot Nothing Then
                queryOptions.Condition = pagedQueryOptions.Condition.Clone
            End If

            ' Get the subset of data to retrieve all of the ids of this model type.
            Dim allTheIds = (Await repository.GetAllAsync(queryOptions)).Select(idSelector)

            ' Check to see if we got any data back and create a default empty object if we didn't.
            If allTheIds Is Nothing OrElse allTheIds.Count = 0 Then
                Return Enumerable.Empty(Of TEntity)()
            End If

            ' Determine the number of pages of data.
            ' Establish paged queries
            Dim taskCount As Integer = Convert.ToInt32(Math.Ceiling(allTheIds.Count / pageSize))
            If pagedQueryOptions Is Nothing Then
                pagedQueryOptions = New RepositoryQueryOptions
            End If
            pagedQueryOptions.PageSize = pageSize

            Dim pagedTaskList = New List(Of Task(Of IEnumerable(Of TEntity)))
            For i As Integer = 1 To taskCount
                ' ToList fixes each page's id slice before it is handed to the cache.
                pagedTaskList.Add(RepoCache.GetByIdsAsync(Of TEntity)( _
                                  allTheIds.Skip((i - 1) * pageSize).Take(pageSize).ToList,
                                  pagedQueryOptions _
                                  ))
            Next

            ' Now wait for all of the IO calls to finish.
            Dim sortedResults = Await Task.WhenAll(pagedTaskList)

            ' The results come back as IEnumerable(Of IEnumerable(Of TEntity)), so flatten
            ' them into a single IEnumerable(Of TEntity).

            If orderBy IsNot Nothing Then
                ' NOTE: We have to do the orderBy client side because of limitations with the REST Api request.
                Return sortedResults.SelectMany(Function(x) x).OrderBy(orderBy)
            Else
                ' NOTE: We have to do the orderBy client side because of limitations with the REST Api request.
                Return sortedResults.SelectMany(Function(x) x).OrderBy(Function(x) idSelector(x))
            End If
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Unable to perform RetrieveAllModelsThroughCacheAsync(Of {0}) with REST-API call. Message: {1}", GetType(TEntity).ToString, ex.Message), EventLogEntryType.Error, 1)
        End Try

        Return Enumerable.Empty(Of TEntity)()
    End Function


#End Region

    ''' <summary>
    ''' Failures are only logged, so the caller cannot tell whether the delete happened.
    ''' </summary>
    Async Function DeleteScheduleAsync(id As Integer) As Task Implements IControlCenterDAL.DeleteScheduleAsync
        Try
            Await ScheduleRepo.DeleteAsync(id.ToString, New RepositoryDeleteOptions)
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in '{0}' performing '{1}'. Message: {2}", Me.Filename, "DeleteSchedule", ex.Message), EventLogEntryType.Error, 1)
        End Try
    End Function

    Async Function GetSchedulesAsync() As Task(Of System.Collections.Generic.List(Of Schedule)) Implements IControlCenterDAL.GetSchedulesAsync
        Dim schedules As IEnumerable(Of RemoteAgentSchedule)
        Dim retval As New List(Of Schedule)
        Try
            ' Only Id and Name are fetched, sorted by Name on the server, and the loop keeps
            ' that order.
            Dim queryOptions = New RepositoryQueryOptions() With {.IncludedFields = New List(Of String) From {"Id", "Name"},
                                                             .OrderBy = New OptionOrderBy("Name", OptionOrderBy.OrderType.Ascending)}

            schedules = Await ScheduleRepo.GetAllAsync(queryOptions)

            For Each sched In schedules
                ' An Id that does not convert to Int32 throws here and the whole list is
                ' dropped.
                retval.Add(New Schedule(Convert.ToInt32(sched.Id), sched.Name))
            Next
        Catch ex As Exception
            g_Logger.LogEvent(String.Format("Error in '{0}' performing '{1}'. Message: {2}", Me.Filename, "GetSchedulesAsync", ex.Message), EventLogEntryType.Error, 1)
            ' Nothing marks a failure, unlike an empty list, which means there are no
            ' schedules.
            retval = Nothing
        End Try

        Return retval
    End Function

End Class
