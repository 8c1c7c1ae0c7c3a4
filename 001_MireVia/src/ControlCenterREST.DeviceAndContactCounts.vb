' Counts network devices and contacts through the REST repositories and loads the network devices
' of one location as view models. Each count method builds a RepositoryQueryOptions with a filter
' expression, asks for PageSize -1 and only the "id" field, then counts the returned collection in
' memory. The network device methods catch any exception, log it and return 0 or an empty
' sequence. The contact methods have no handler, so repository errors reach the caller.
Imports System.Data.SqlClient
Imports System.Web
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraCharts.Native
Imports EvvaLin.Repositories
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports MireVia.PATCHRequests
Imports Newtonsoft.Json.Linq

Partial Class ControlCenterREST
    Implements IControlCenterDAL

    ''' <summary>
    ''' Filters on the owning client, so clientId 42 produces the condition "client.id eq 42", and
    ''' the result is the number of records the repository returns for it.
    ''' </summary>
    Public Async Function GetAllNetworkDevicesForClientCountAsync(clientId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetAllNetworkDevicesForClientCountAsync
        Dim retVal As Integer
        Try
            Dim options = New RepositoryQueryOptions() With {
                .Condition = EvvaLin.Repositories.Expression.Create($"client.id eq {clientId}"),
                .PageSize = -1
            }
            ' Only the id is requested because the records are just counted, which keeps each
            ' returned item small.
            options.IncludeField("id")

            Dim networkDevices = Await NetworkDeviceRepository.GetAllAsync(options)
            retVal = networkDevices.Count
        Catch ex As Exception
            ' After an error the method still returns 0, so callers cannot tell a failed request
            ' from a client with no devices.
            g_Logger.LogEvent($"Unable to perform GetAllNetworkDevicesForClientCountAsync with REST-API call. Reverting to cache. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            retVal = 0
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Unlike the count methods this one sets no PageSize, so the repository's default paging
    ''' decides how many devices come back.
    ''' </summary>
    Public Async Function GetAllNetworkDevicesForLocationAsync(locationId As Integer) As Task(Of IEnumerable(Of NetworkDeviceModel)) Implements IControlCenterDAL.GetAllNetworkDevicesForLocationAsync
        Dim retVal As IEnumerable(Of NetworkDeviceModel)
        Try
            Dim options = New RepositoryQueryOptions() With {
                .Condition = EvvaLin.Repositories.Expression.Create($"location.id eq {locationId}")
            }
            Dim locationIncludeOptions = New RepositoryQueryOptions() With {
                .IncludedFields = New List(Of String) From {"id", "name", "client"}
            }
            ' Expands the related location with only its id, name and client, so each device
            ' carries those fields for NetworkDeviceModel to use.
            options.Expands.Add("location", locationIncludeOptions)

            Dim networkDevices = Await NetworkDeviceRepository.GetAllAsync(options)
            ' Select is lazy: the models are built each time the caller enumerates the result,
            ' outside this Try block, so a failing NetworkDeviceModel constructor is not caught
            ' here.
            retVal = networkDevices.Select(Function(d) New NetworkDeviceModel(d))
        Catch ex As Exception
            g_Logger.LogEvent($"Unable to perform GetAllNetworkDevicesForLocationAsync with REST-API call. Reverting to cache. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            retVal = Enumerable.Empty(Of NetworkDeviceModel)()
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Same pattern as the client count, filtered on "location.id eq locationId"; on error it logs
    ''' and returns 0.
    ''' </summary>
    Public Async Function GetAllNetworkDevicesForLocationCountAsync(locationId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetAllNetworkDevicesForLocationCountAsync
        Dim retVal As Integer
        Try
            Dim options = New RepositoryQueryOptions() With {
                .Condition = EvvaLin.Repositories.Expression.Create($"location.id eq {locationId}"),
                .PageSize = -1
            }
            options.IncludeField("id")

            Dim networkDevices = Await NetworkDeviceRepository.GetAllAsync(options)
            retVal = networkDevices.Count
        Catch ex As Exception
            g_Logger.LogEvent($"Unable to perform GetAllNetworkDevicesForLocationCountAsync with REST-API call. Reverting to cache. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            retVal = 0
        End Try
        Return retVal
    End Function

    Public Async Function GetAllNetworkDevicesForGroupCountAsync(groupId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetAllNetworkDevicesForGroupCountAsync
        Dim retVal As Integer
        Try
            Dim groupNetworkDevicesOptions = New RepositoryQueryOptions() With {.PageSize = -1, .Condition = EvvaLin.Repositories.Expression.Create($"GroupId eq {groupId}")}
            groupNetworkDevicesOptions.IncludeField("id")

            ' Queries the group-device link repository, not NetworkDeviceRepository, filtering on
            ' its GroupId column.
            Dim groupDevices = Await _groupNetworkDeviceRepo.GetAllAsync(groupNetworkDevicesOptions)
            ' The count is the number of link records returned for the group.
            retVal = groupDevices.Count
        Catch ex As Exception
            g_Logger.LogEvent($"Unable to perform GetAllNetworkDevicesForGroupCountAsync with REST-API call. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            retVal = 0
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Counts contacts for every nonzero client id, or only the user's own clients. Exceptions from
    ''' the repository are not caught.
    ''' </summary>
    Public Async Function GetAllContactsCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllContactsCountAsync
        Dim retVal As Integer

        Dim queryOpts As New RepositoryQueryOptions() With {
            .Condition = EvvaLin.Repositories.Expression.Create("client.id != 0"),
            .PageSize = -1
        }
        ' Without editor system access the "client.id != 0" filter is replaced, not combined: a
        ' ClientIDList of 3 and 7 gives "client.id in (3,7)".
        If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.editor) Then queryOpts.Condition = EvvaLin.Repositories.Expression.Create($"client.id in ({String.Join(",", g_Permissions.ClientIDList.ToArray())})")
        queryOpts.IncludeField("id")

        Dim contacts = Await ContactsRepo.GetAllAsync(queryOpts)
        retVal = contacts.Count

        Return retVal
    End Function
    ''' <summary>
    ''' Counts the contacts of one client, for example "client.id eq 5" for clientId 5, with no
    ''' permission check and no error handling.
    ''' </summary>
    Public Async Function GetContactsForClientCountAsync(clientId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetContactsForClientCountAsync
        Dim retVal As Integer

        Dim queryOpts As New RepositoryQueryOptions() With {
            .Condition = EvvaLin.Repositories.Expression.Create($"client.id eq {clientId}"),
            .PageSize = -1
        }
        queryOpts.IncludeField("id")

        Dim contacts = Await ContactsRepo.GetAllAsync(queryOpts)
        retVal = contacts.Count

        Return retVal
    End Function

    ''' <summary>
    ''' Same as the client variant but filtered on the contact's location id.
    ''' </summary>
    Public Async Function GetContactsForLocationCountAsync(locationId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetContactsForLocationCountAsync
        Dim retVal As Integer

        Dim queryOpts As New RepositoryQueryOptions() With {
            .Condition = EvvaLin.Repositories.Expression.Create($"location.id eq {locationId}"),
            .PageSize = -1
        }
        queryOpts.IncludeField("id")

        Dim contacts = Await ContactsRepo.GetAllAsync(queryOpts)
        retVal = contacts.Count

        Return retVal
    End Function

End Class
