' Implements the group-link and agent-template operations of the control-center data layer on top
' of REST repositories. The group deletes catch RepositoryException, log the failure and return
' False; they return True otherwise. The create passes errors through. Agent templates are read in
' two stages. A first query counts every template. Then 500-item pages, ordered by name, are
' requested at the same time and merged into id/name pairs.
Imports System.Linq.Expressions
Imports Automate.HttpClients
Imports EvvaLin.Data.Access
Imports LTAPI = EvvaLin.Library.Api
Imports System.Threading
Imports EvvaLin.Controls.Controls
Imports MireVia.ControlCenter.DAL.InfiniteScrolling
Imports MireVia.ControlCenter.DAL.InfiniteScrolling.Helpers
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports EvvaLin.Models
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST
Imports Newtonsoft.Json.Linq

Partial Public Class ControlCenterREST
    Implements IControlCenterDAL

#Region "Groups"
    ''' <summary>
    ''' The new link comes back from the repository's AddAsync, and no exception is caught here,
    ''' unlike the deletes below.
    ''' </summary>
    Public Async Function CreateGroupNetworkDeviceAsync(groupId As String, deviceId As String) As System.Threading.Tasks.Task(Of EvvaLin.Models.GroupNetworkDevice) Implements IControlCenterDAL.CreateGroupNetworkDeviceAsync
        Return Await GroupNetworkDeviceRepository.AddAsync(New GroupNetworkDevice With {.GroupId = groupId, .DeviceId = deviceId})
    End Function

    Public Async Function DeleteGroupComputerAsync(groupId As String, computerId As String) As Task(Of Boolean) Implements IControlCenterDAL.DeleteGroupComputerAsync
        Try
            ' The repository call takes the member id first and the group id second, the reverse
            ' of this method's parameters.
            Await Me.GroupComputerRepository.DeleteAsync(computerId, groupId)
        Catch ex As RepositoryException
            LogEvent(String.Format("Unable to delete GroupComputer via REST with GroupId({0}) and ComputerId({1}). Message: {2}", groupId, computerId, ex.Message))
            Return False
        End Try

        Return True
    End Function

    Public Async Function DeleteGroupContactAsync(groupId As String, contactId As String) As Task(Of Boolean) Implements IControlCenterDAL.DeleteGroupContactAsync
        Try
            ' If the property holds any other repository type, the DirectCast throws
            ' InvalidCastException, which this Catch does not handle.
            Await DirectCast(Me.GroupContactRepository, EvvaLin.Repositories.REST.GroupContactRepository).DeleteAsync(contactId, groupId)
        Catch ex As RepositoryException
            LogEvent(String.Format("Unable to delete GroupContact via REST with GroupId({0}) and ContactId({1}). Message: {2}", groupId, contactId, ex.Message))
            Return False
        End Try

        Return True
    End Function

    Public Async Function DeleteGroupNetworkDeviceAsync(groupId As String, deviceId As String) As Task(Of Boolean) Implements IControlCenterDAL.DeleteGroupNetworkDeviceAsync
        Try
            Await DirectCast(Me.GroupNetworkDeviceRepository, EvvaLin.Repositories.REST.GroupNetworkDeviceRepository).DeleteAsync(deviceId, groupId)
        Catch ex As RepositoryException
            LogEvent(String.Format("Unable to delete GroupNetworkDevice via REST with GroupId({0}) and DeviceId({1}). Message: {2}", groupId, deviceId, ex.Message))
            Return False
        End Try

        Return True
    End Function

#End Region

    ''' <summary>
    ''' The integer id becomes the repository key string, and failures propagate to the caller.
    ''' </summary>
    Public Async Function DeleteAgentTemplate(id As Integer) As System.Threading.Tasks.Task Implements IControlCenterDAL.DeleteAgentTemplate
        Await Me.RemoteAgentTemplateRepo.DeleteAsync(id.ToString())
    End Function

    Public Async Function GetAgentTemplatesAsync() As Task(Of List(Of AgentTemplate)) Implements IControlCenterDAL.GetAgentTemplatesAsync

        ' This query fetches only ids, and only to count the templates.
        Dim templates = Await Me.RemoteAgentTemplateRepo.GetAllAsync(New RepositoryQueryOptions().Include("id"))
        ' For example, 1201 templates give 1201 / 500 = 2.402, which rounds up to 3 pages. With 0
        ' templates there are 0 pages, the loop is skipped and an empty list is returned.
        Dim pages = CInt(Math.Ceiling(templates.Count() / 500.0))
        Dim tasks As New List(Of Task(Of IEnumerable(Of RemoteAgentTemplate)))

        For i = 1 To pages
            Dim options As New RepositoryQueryOptions With {
                .PageSize = 500,
                .Page = i,
                .OrderBy = New OptionOrderBy("name")
               }
            options = options.Include({"id", "name"})
            tasks.Add(Me.RemoteAgentTemplateRepo.GetAllAsync(options))
        Next

        ' All page requests run at once, and WhenAll rethrows if any of them fails.
        Await Task.WhenAll(tasks)

        ' Results are flattened in task order, which keeps page order. Convert.ToInt32 throws on a
        ' non-numeric Id.
        Return (From list In tasks.Select(Function(t) t.Result)
            From template In list
            Select New AgentTemplate(Convert.ToInt32(template.Id), template.Name)).ToList()

    End Function

End Class
