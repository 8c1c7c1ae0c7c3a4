' Serves computer-id lookups and network-device reads and deletes for the control center data
' layer by building repository query options and passing them to the computer and network-device
' repositories. Each method sets a condition, the fields to return or the related records to
' expand, then maps the returned records to integer ids, NetworkDeviceModel wrappers or a count.
' The network-device reads catch any exception, log it through g_Logger and return an empty
' sequence or zero, so callers see a failure the same way as an empty result. The methods keep no
' state of their own between calls.
Imports Automate.Common.ClientAuthentication
Imports Automate.Common.Helpers.Exceptions
Imports Automate.HttpClients.RoutedRequests.RoutedRequestResponse
Imports MireVia.ControlCenter.DAL
Imports MireVia.ControlCenter.DAL.InfiniteScrolling.Helpers
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports MireVia.ControlCenter.ViewModels.Wrappers
Imports EvvaLin.Models
Imports EvvaLin.Repositories

Partial Public Class ControlCenterREST
    Implements IControlCenterDAL

    ''' <summary>
    ''' Filters computers on their client id and requests only the id field; each Id goes through
    ''' Convert.ToInt32, so a value that is not numeric throws. No Try block is present, so
    ''' repository errors reach the caller.
    ''' </summary>
    Public Async Function GetAllComputerIdsForClientIdAsync(clientId As Integer) As Task(Of List(Of Integer)) Implements IControlCenterDAL.GetAllComputerIdsForClientIdAsync
        Dim options = New RepositoryQueryOptions With {
                .Condition = Expression.Create("client.id eq {0}", clientId)
            }
        Dim computers = Await ComputerRepository.GetAllAsync(options.Include("id"))

        Return New List(Of Integer)(computers.Select(Function(c) Convert.ToInt32(c.Id)))
    End Function

    ''' <summary>
    ''' Same as the client lookup except the condition matches location.id.
    ''' </summary>
    Public Async Function GetAllComputerIdsForLocationIdAsync(locationId As Integer) As Task(Of List(Of Integer)) Implements IControlCenterDAL.GetAllComputerIdsForLocationIdAsync
        Dim options = New RepositoryQueryOptions With {
                .Condition = Expression.Create("location.id eq {0}", locationId)
            }
        Dim computers = Await ComputerRepository.GetAllAsync(options.Include("id"))

        Return New List(Of Integer)(computers.Select(Function(c) Convert.ToInt32(c.Id)))
    End Function

#Region "Network Devices"
    ''' <summary>
    ''' Sends one delete request per id, one after another, reusing a single options object. An
    ''' empty sequence makes no calls, and a failing delete stops the loop with earlier deletions
    ''' already done.
    ''' </summary>
    Public Async Function DeleteNetworkDevicesAsync(ids As IEnumerable(Of Integer)) As Task Implements IControlCenterDAL.DeleteNetworkDevicesAsync
        Dim opts As New RepositoryDeleteOptions

        For Each id In ids
            Await NetworkDeviceRepository.DeleteAsync(id.ToString, opts, Nothing)
        Next
    End Function

    Public Async Function GetAllNetworkDevicesAsync() As Task(Of IEnumerable(Of NetworkDeviceModel)) Implements IControlCenterDAL.GetAllNetworkDevicesAsync
        Try
            Dim opts As New EvvaLin.Repositories.RepositoryQueryOptions()

            Dim locOpts As New EvvaLin.Repositories.RepositoryQueryOptions() With
                            {
                                .IncludedFields = New List(Of String) From
                                                  {
                                                      "id",
                                                      "name",
                                                      "client"
                                                  }
                            }
            ' Expands each device's location but limits it to id, name and client, so the model
            ' receives a location summary rather than the full record.
            opts.Expands.Add("location", locOpts)

            Dim devices = Await NetworkDeviceRepository.GetAllAsync(opts)

            ' Select is deferred, so NetworkDeviceModel constructors run only when the caller
            ' enumerates the result, after this Try block has exited.
            Return devices.Select(Function(d) New NetworkDeviceModel(d))

        Catch ex As Exception
            g_Logger.LogEvent($"Unable to perform GetAllNetworkDevicesAsync with REST-API call. Reverting to cache. Message: {ex.Message}", EventLogEntryType.Error)

            Return Enumerable.Empty(Of NetworkDeviceModel)()
        End Try
    End Function

    Public Async Function GetAllNetworkDevicesCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllNetworkDevicesCountAsync
        Try
            Dim opts As New EvvaLin.Repositories.RepositoryQueryOptions With
                {
                    .PageSize = -1
                }

            ' Only ids are fetched because the result is the number of records returned rather
            ' than any server-supplied total.
            opts.IncludeField("id")

            Dim devices = Await NetworkDeviceRepository.GetAllAsync(opts)

            Return devices.Count

        Catch ex As Exception
            g_Logger.LogEvent($"Unable to perform GetAllNetworkDevicesCountAsync with REST-API call. Reverting to cache. Message: {ex.Message}", EventLogEntryType.Error)

            ' Zero here looks the same as having no devices at all.
            Return 0
        End Try
    End Function

    Public Async Function GetAllNetworkDevicesForClientAsync(clientId As Integer) As Task(Of IEnumerable(Of NetworkDeviceModel)) Implements IControlCenterDAL.GetAllNetworkDevicesForClientAsync
        Try
            ' The client id is interpolated into the condition text rather than passed as a format
            ' argument; otherwise the query mirrors GetAllNetworkDevicesAsync.
            Dim opts As New EvvaLin.Repositories.RepositoryQueryOptions() With
                {
                    .Condition = EvvaLin.Repositories.Expression.Create($"client.id eq {clientId}")
                }

            Dim locOpts As New EvvaLin.Repositories.RepositoryQueryOptions() With
                            {
                                .IncludedFields = New List(Of String) From
                                                  {
                                                      "id",
                                                      "name",
                                                      "client"
                                                  }
                            }
            opts.Expands.Add("location", locOpts)

            Dim devices = Await NetworkDeviceRepository.GetAllAsync(opts)

            Return devices.Select(Function(d) New NetworkDeviceModel(d))

        Catch ex As Exception
            g_Logger.LogEvent($"Unable to perform GetAllNetworkDevicesForClientAsync with REST-API call. Reverting to cache. Message: {ex.Message}", EventLogEntryType.Error)

            Return Enumerable.Empty(Of NetworkDeviceModel)()
        End Try
    End Function
#End Region

End Class
