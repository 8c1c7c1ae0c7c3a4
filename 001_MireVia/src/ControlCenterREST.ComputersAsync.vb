' Implements the IControlCenterDAL computer queries for ControlCenterREST by building
' RepositoryQueryOptions, awaiting repository calls and reshaping the results. Client and location
' lookups filter by an expression string and wrap each record in a ComputerModel. The matching
' count methods await those lookups and count what comes back, so every record is fetched to get a
' number. Client, location and group failures are logged through g_Logger and returned as empty or
' zero. GetComputersByIdsAsync lets exceptions propagate.
Imports System.Collections.ObjectModel
Imports EvvaLin.Models
Imports EvvaLin.Repositories

Partial Public Class ControlCenterREST
    Implements IControlCenterDAL

    ''' <summary>
    ''' Returns all computers that has Id in <paramref name="ids"/> collection.
    ''' </summary>
    ''' <param name="ids">Collection of Ids to get</param>
    ''' <returns>Collection of <see cref="Computer">Computers</see></returns>
    Public Async Function GetComputersByIdsAsync(ids As IEnumerable(Of String)) As Task(Of IEnumerable(Of Computer)) Implements IControlCenterDAL.GetComputersByIdsAsync
        Dim result As New List(Of Computer)
        Dim tasks As New List(Of Task(Of IEnumerable(Of Computer)))
        ' One request per page of 50. For example, 120 ids gives Ceiling(2.4) = 3 pages (1 to 3).
        ' No ids means the loop does not run, so WhenAll gets an empty list and the result is
        ' empty. Every call receives the full ids collection, with only the page number changing.
        For i As Integer = 1 To CInt(Math.Ceiling(ids.Count / 50))
            tasks.Add(ComputerRepository.GetByIdsAsync(ids, New RepositoryQueryOptions() With {
                                                           .PageSize = 50,
                                                           .Page = i
                                                           }))
        Next

        ' The page requests run concurrently. Their results are flattened and sorted by Id, so the
        ' output order is fixed by Id rather than by page.
        Return From computer In (Await Task.WhenAll(tasks)).SelectMany(Function(x) x)
               Order By computer.Id
    End Function

    Public Async Function GetComputersForClientAsync(clientId As Integer) As Task(Of IEnumerable(Of ControlCenter.ViewModels.Dataviews.ComputerModel)) Implements IControlCenterDAL.GetComputersForClientAsync
        Try
            Dim queryOptions As New RepositoryQueryOptions
            ' For example, clientId 7 produces the filter "client.id eq 7".
            Dim expressionString = String.Format("client.id eq {0}", clientId)
            queryOptions.Condition = Expression.Create(expressionString)

            ' The Select is deferred, so ComputerModel construction happens when the caller
            ' enumerates the result, outside this Try.
            Return From c In Await _computerRepo.GetAllAsync(queryOptions)
                   Select New ControlCenter.ViewModels.Dataviews.ComputerModel(c)

        Catch ex As Exception
            g_Logger.LogEvent($"Unable to perform GetComputersForClientAsync for client {clientId} with REST-API call. Message: {ex.Message}", System.Diagnostics.EventLogEntryType.Error)
            ' An empty result is returned on failure, so callers cannot tell an error from a
            ' client with no computers.
            Return Enumerable.Empty(Of ControlCenter.ViewModels.Dataviews.ComputerModel)
        End Try
    End Function

    Public Async Function GetComputersForClientCountAsync(clientId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetComputersForClientCountAsync
        ' The count comes from enumerating the full list, and any logged failure yields 0.
        Dim computers = Await GetComputersForClientAsync(clientId)
        Return computers.Count
    End Function

    Public Async Function GetComputersForLocationAsync(locationId As Integer) As Task(Of IEnumerable(Of ControlCenter.ViewModels.Dataviews.ComputerModel)) Implements IControlCenterDAL.GetComputersForLocationAsync
        Try
            Dim queryOptions As New RepositoryQueryOptions
            ' For example, locationId 12 produces the filter "location.id eq 12".
            Dim expressionString = String.Format("location.id eq {0}", locationId)
            queryOptions.Condition = Expression.Create(expressionString)

            Return From c In Await _computerRepo.GetAllAsync(queryOptions)
                   Select New ControlCenter.ViewModels.Dataviews.ComputerModel(c)

        Catch ex As Exception
            g_Logger.LogEvent($"Unable to perform GetComputersForLocationAsync for location {locationId} with REST-API call. Message: {ex.Message}", System.Diagnostics.EventLogEntryType.Error)
            Return Enumerable.Empty(Of ControlCenter.ViewModels.Dataviews.ComputerModel)
        End Try
    End Function

    Public Async Function GetComputersForLocationCountAsync(locationId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetComputersForLocationCountAsync
        Dim computers = Await GetComputersForLocationAsync(locationId)
        Return computers.Count
    End Function

    ''' <summary>
    ''' The count comes from GroupComputerRepository entries whose GroupId matches, not from
    ''' ComputerModel lookups.
    ''' </summary>
    Public Async Function GetComputersForGroupCountAsync(groupId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetComputersForGroupCountAsync
        Try
            Dim condition = Expression.Create(String.Format("GroupId eq {0}", groupId))
            Dim query As New RepositoryQueryOptions() With {.Condition = condition}
            query.PageSize = -1
            query.IncludeField("id")
            Dim groupComputers = Await GroupComputerRepository.GetAllAsync(query)
            Return groupComputers.Count
        Catch ex As Exception
            g_Logger.LogEvent("Unable to perform GetComputersForGroupCountAsync with REST-API call. Message: " & ex.Message, System.Diagnostics.EventLogEntryType.Error)
            ' Errors are logged without the group id and reported as a count of 0.
            Return 0
        End Try
    End Function
End Class
