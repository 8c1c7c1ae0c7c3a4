Imports System.Net.Http
Imports System.Reflection
Imports System.Threading
Imports HttpClients
Imports EvvaLin.Models
Imports EvvaLin.Repositories.Common
Imports EvvaLin.Models.TemporaryApiContracts.WebExtensions
Imports EvvaLin.Repositories.Interfaces
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Namespace EvvaLin.Repositories.REST
    ''' <summary>
    ''' An entity of the REST API under {BaseAddress}/{resource}: GET lists (JSON array) with the
    ''' query options, GET/PUT/PATCH/DELETE {resource}/{id}, POST {resource}.
    ''' </summary>
    Public Class RestRepository(Of T As {BaseModel, New})
        Implements IRepository(Of T)

        Protected ReadOnly HttpClient As IHttpClient
        Protected ReadOnly Resource As String

        Public Sub New(httpClient As IHttpClient, Optional resource As String = Nothing)
            Me.HttpClient = httpClient
            Me.Resource = If(resource, GetType(T).Name.ToLowerInvariant() & "s")
        End Sub

        Protected Function Url(Optional path As String = Nothing, Optional options As RepositoryQueryOptions = Nothing) As String
            Dim result As String = HttpClient.BaseAddress.ToString().TrimEnd("/"c) & "/" & Resource
            If Not String.IsNullOrEmpty(path) Then result &= "/" & path
            If options IsNot Nothing Then result &= "?" & options.ToQueryString()
            Return result
        End Function

        Protected Shared Async Function ReadAsync(Of TResult)(response As HttpResponseMessage) As Task(Of TResult)
            If Not response.IsSuccessStatusCode Then
                Throw New RepositoryException(String.Format("{0} {1}: {2}", CInt(response.StatusCode), response.ReasonPhrase, response.RequestMessage?.RequestUri), CInt(response.StatusCode))
            End If
            Dim text As String = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
            If String.IsNullOrWhiteSpace(text) Then Return Nothing
            Return JsonConvert.DeserializeObject(Of TResult)(text)
        End Function

        Protected Shared Function IdOf(entity As T) As String
            Dim prop As PropertyInfo = GetType(T).GetProperty("Id")
            Return If(prop?.GetValue(entity)?.ToString(), "")
        End Function

        Public Function GetAll(options As RepositoryQueryOptions) As IEnumerable(Of T) Implements IRepository(Of T).GetAll
            Return GetAllAsync(options).ConfigureAwait(False).GetAwaiter().GetResult()
        End Function

        Public Overridable Async Function GetAllAsync(options As RepositoryQueryOptions, Optional cancellationToken As CancellationToken = Nothing) As Task(Of IEnumerable(Of T)) Implements IRepository(Of T).GetAllAsync
            Using response As HttpResponseMessage = Await HttpClient.GetAsync(Url(Nothing, If(options, New RepositoryQueryOptions))).ConfigureAwait(False)
                Return If(Await ReadAsync(Of List(Of T))(response).ConfigureAwait(False), New List(Of T))
            End Using
        End Function

        Public Function GetById(id As String, Optional options As RepositoryQueryOptions = Nothing) As T Implements IRepository(Of T).GetById
            Return GetByIdAsync(id, options).ConfigureAwait(False).GetAwaiter().GetResult()
        End Function

        Public Async Function GetByIdAsync(id As String, Optional options As RepositoryQueryOptions = Nothing, Optional cancellationToken As CancellationToken = Nothing) As Task(Of T) Implements IRepository(Of T).GetByIdAsync
            Dim query As String = Url(Uri.EscapeDataString(id))
            If options IsNot Nothing Then query &= "?" & options.ToQueryString()
            Using response As HttpResponseMessage = Await HttpClient.GetAsync(query).ConfigureAwait(False)
                If response.StatusCode = Net.HttpStatusCode.NotFound Then Return Nothing
                Return Await ReadAsync(Of T)(response).ConfigureAwait(False)
            End Using
        End Function

        Public Function GetByIds(ids As IEnumerable(Of String), Optional options As RepositoryQueryOptions = Nothing) As IEnumerable(Of T) Implements IRepository(Of T).GetByIds
            Return GetByIdsAsync(ids, options).ConfigureAwait(False).GetAwaiter().GetResult()
        End Function

        ''' <summary>
        ''' One list query with "id in (...)" added to the condition of the options.
        ''' </summary>
        Public Async Function GetByIdsAsync(ids As IEnumerable(Of String), Optional options As RepositoryQueryOptions = Nothing, Optional cancellationToken As CancellationToken = Nothing) As Task(Of IEnumerable(Of T)) Implements IRepository(Of T).GetByIdsAsync
            Dim list As List(Of String) = If(ids, Enumerable.Empty(Of String)()).ToList()
            If list.Count = 0 Then Return New List(Of T)
            Dim byIds As Expression = Expression.Create("id in (" & String.Join(",", list) & ")")
            Dim query As New RepositoryQueryOptions With {.PageSize = -1}
            If options IsNot Nothing Then
                query.IncludedFields = options.IncludedFields
                query.OrderBy = options.OrderBy
                query.Expands = options.Expands
            End If
            query.Condition = If(options?.Condition Is Nothing, byIds, New BinaryExpression(options.Condition, byIds, Expression.OperationType.And))
            Return Await GetAllAsync(query, cancellationToken).ConfigureAwait(False)
        End Function

        Public Async Function AddAsync(entity As T, Optional options As RepositoryAddOptions = Nothing, Optional cancellationToken As CancellationToken = Nothing) As Task(Of T) Implements IRepository(Of T).AddAsync
            Using response As HttpResponseMessage = Await HttpClient.PostAsync(Url(), entity).ConfigureAwait(False)
                Return If(Await ReadAsync(Of T)(response).ConfigureAwait(False), entity)
            End Using
        End Function

        Public Async Function UpdateAsync(entity As T, Optional options As RepositoryUpdateOptions = Nothing, Optional cancellationToken As CancellationToken = Nothing) As Task(Of T) Implements IRepository(Of T).UpdateAsync
            Using response As HttpResponseMessage = Await HttpClient.PutAsync(Url(Uri.EscapeDataString(IdOf(entity))), entity).ConfigureAwait(False)
                Return If(Await ReadAsync(Of T)(response).ConfigureAwait(False), entity)
            End Using
        End Function

        ''' <summary>
        ''' Sends the operations as a JSON patch document (op, path, value).
        ''' </summary>
        Public Async Function PatchAsync(id As String, options As RepositoryPatchOptions, Optional cancellationToken As CancellationToken = Nothing) As Task(Of T) Implements IRepository(Of T).PatchAsync
            Dim document As New JArray(options.Operations.Select(Function(o) New JObject From {
                {"op", If(o.PatchType = RepositoryPatchOperationType.Update, "replace", o.PatchType.ToString().ToLowerInvariant())}, {"path", o.Path}, {"value", If(o.Value Is Nothing, JValue.CreateNull(), JToken.FromObject(o.Value))}}))
            Using response As HttpResponseMessage = Await HttpClient.PatchAsync(Url(Uri.EscapeDataString(id)), document.ToString(Formatting.None), Nothing, "application/json-patch+json").ConfigureAwait(False)
                Return Await ReadAsync(Of T)(response).ConfigureAwait(False)
            End Using
        End Function

        Public Async Function DeleteAsync(id As String, Optional options As RepositoryDeleteOptions = Nothing, Optional cancellationToken As CancellationToken = Nothing) As Task Implements IRepository(Of T).DeleteAsync
            Using response As HttpResponseMessage = Await HttpClient.DeleteAsync(Url(Uri.EscapeDataString(id))).ConfigureAwait(False)
                Await ReadAsync(Of JToken)(response).ConfigureAwait(False)
            End Using
        End Function
    End Class

    ''' <summary>
    ''' Membership of a group: the members are listed and removed under groups/{groupId}.
    ''' </summary>
    Public Class GroupMemberRepository(Of T As {BaseModel, New})
        Inherits RestRepository(Of T)

        Public Sub New(httpClient As IHttpClient, resource As String)
            MyBase.New(httpClient, resource)
        End Sub

        Public Overloads Async Function DeleteAsync(memberId As Object, groupId As Object) As Task
            Dim address As String = String.Format("{0}/groups/{1}/{2}/{3}", HttpClient.BaseAddress.ToString().TrimEnd("/"c), groupId, Resource.Replace("group", ""), memberId)
            Using response As HttpResponseMessage = Await HttpClient.DeleteAsync(address).ConfigureAwait(False)
                Await ReadAsync(Of JToken)(response).ConfigureAwait(False)
            End Using
        End Function
    End Class

    Public Class ComputerRepository
        Inherits RestRepository(Of Computer)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient)
        End Sub
    End Class

    Public Class NetworkDeviceRepository
        Inherits RestRepository(Of NetworkDevice)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient)
        End Sub
    End Class

    Public Class GroupRepository
        Inherits RestRepository(Of Group)
        Implements IGroupRepository
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient)
        End Sub
    End Class

    Public Class RetiredAssetRepository
        Inherits RestRepository(Of RetiredAsset)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient)
        End Sub
    End Class

    ''' <summary>
    ''' The contacts of the clients.
    ''' </summary>
    Public Class ContactRepository
        Inherits RestRepository(Of Contact)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient)
        End Sub
    End Class

    ''' <summary>
    ''' The contacts of the system itself (technicians), not of a client.
    ''' </summary>
    Public Class SystemContactRepository
        Inherits RestRepository(Of Contact)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient, "systemcontacts")
        End Sub
    End Class

    Public Class GroupComputerRepository
        Inherits GroupMemberRepository(Of GroupComputer)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient, "groupcomputers")
        End Sub
    End Class

    Public Class GroupContactRepository
        Inherits GroupMemberRepository(Of GroupContact)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient, "groupcontacts")
        End Sub
    End Class

    Public Class GroupNetworkDeviceRepository
        Inherits GroupMemberRepository(Of GroupNetworkDevice)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient, "groupnetworkdevices")
        End Sub
    End Class

    Public Class ScriptRepository
        Inherits RestRepository(Of Script)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient)
        End Sub
    End Class

    Public Class ScriptFolderRepository
        Inherits RestRepository(Of ScriptFolder)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient)
        End Sub

        ''' <summary>
        ''' All folders, parents before their children.
        ''' </summary>
        Public Async Function GetScriptFoldersHierarchyAsync(options As RepositoryQueryOptions, Optional cancellationToken As CancellationToken = Nothing) As Task(Of IEnumerable(Of ScriptFolder))
            Dim folders As List(Of ScriptFolder) = (Await GetAllAsync(options, cancellationToken).ConfigureAwait(False)).ToList()
            Dim byParent = folders.ToLookup(Function(f) If(f.ParentId, "0"))
            Dim ids As New HashSet(Of String)(folders.Select(Function(f) f.Id))
            Dim ordered As New List(Of ScriptFolder)
            Dim queue As New Queue(Of ScriptFolder)(folders.Where(Function(f) String.IsNullOrEmpty(f.ParentId) OrElse f.ParentId = "0" OrElse Not ids.Contains(f.ParentId)))
            While queue.Count > 0
                Dim folder As ScriptFolder = queue.Dequeue()
                ordered.Add(folder)
                For Each child As ScriptFolder In byParent(folder.Id)
                    If Not ordered.Contains(child) Then queue.Enqueue(child)
                Next
            End While
            Return ordered
        End Function
    End Class

    ''' <summary>
    ''' Makes the repository of an entity type (the typed classes where the program casts to them).
    ''' </summary>
    Public Class RepositoryFactory
        Implements IRepositoryFactory

        Private ReadOnly _httpClient As IHttpClient

        Public Sub New(httpClient As IHttpClient)
            _httpClient = httpClient
        End Sub

        Public Function Create(Of T As {BaseModel, New})() As IRepository(Of T) Implements IRepositoryFactory.Create
            Dim typed As Object
            Select Case GetType(T).Name
                Case NameOf(Computer) : typed = New ComputerRepository(_httpClient)
                Case NameOf(NetworkDevice) : typed = New NetworkDeviceRepository(_httpClient)
                Case NameOf(Group) : typed = New GroupRepository(_httpClient)
                Case NameOf(RetiredAsset) : typed = New RetiredAssetRepository(_httpClient)
                Case NameOf(Contact) : typed = New ContactRepository(_httpClient)
                Case NameOf(GroupComputer) : typed = New GroupComputerRepository(_httpClient)
                Case NameOf(GroupContact) : typed = New GroupContactRepository(_httpClient)
                Case NameOf(GroupNetworkDevice) : typed = New GroupNetworkDeviceRepository(_httpClient)
                Case NameOf(Script) : typed = New ScriptRepository(_httpClient)
                Case NameOf(ScriptFolder) : typed = New ScriptFolderRepository(_httpClient)
                Case NameOf(User) : typed = New UserRepository(_httpClient)
                Case NameOf(UserFolder) : typed = New UserFolderRepository(_httpClient)
                Case NameOf(UserSetting) : typed = New UserSettingRepository(_httpClient)
                Case NameOf(RemoteAgentSchedule) : typed = New RemoteAgentScheduleRepository(_httpClient)
                Case NameOf(DataView) : typed = New DataViewRepository(_httpClient)
                Case NameOf(DataViewFolder) : typed = New DataViewFolderRepository(_httpClient)
                Case NameOf(Search) : typed = New SearchRepository(_httpClient)
                Case NameOf(SearchFolder) : typed = New SearchFolderRepository(_httpClient)
                Case Else : typed = New RestRepository(Of T)(_httpClient)
            End Select
            Return DirectCast(typed, IRepository(Of T))
        End Function
    End Class

    Public Class FeatureFlagRepository
        Inherits RestRepository(Of FeatureFlag)
        Implements IFeatureFlagsRepository

        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient, "featureflags")
        End Sub

        Public Function GetAllFlagsAsync(options As RepositoryQueryOptions, Optional cancellationToken As CancellationToken = Nothing) As Task(Of IEnumerable(Of FeatureFlag)) Implements IFeatureFlagsRepository.GetAllAsync
            Return GetAllAsync(options, cancellationToken)
        End Function
    End Class

    ''' <summary>
    ''' The web extensions (and their claims) assigned to a user class.
    ''' </summary>
    Public Class UserClassWebExtensionRepository
        Implements IUserClassWebExtensionRepository

        Private ReadOnly _httpClient As IHttpClient

        Public Sub New(httpClient As IHttpClient)
            _httpClient = httpClient
        End Sub

        Private Function Url(userClassId As Integer) As String
            Return String.Format("{0}/userclasses/{1}/webextensions", _httpClient.BaseAddress.ToString().TrimEnd("/"c), userClassId)
        End Function

        Public Async Function GetUserClassWebExtensionListAsync(userClassId As Integer, options As RepositoryQueryOptions) As Task(Of IEnumerable(Of UserClassWebExtension)) Implements IUserClassWebExtensionRepository.GetUserClassWebExtensionListAsync
            Using response As HttpResponseMessage = Await _httpClient.GetAsync(Url(userClassId) & If(options Is Nothing, "", "?" & options.ToQueryString())).ConfigureAwait(False)
                response.EnsureSuccessStatusCode()
                Dim text As String = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                Return If(JsonConvert.DeserializeObject(Of List(Of UserClassWebExtension))(text), New List(Of UserClassWebExtension))
            End Using
        End Function

        Public Async Function SendUserClassWebExtensionRequestAsync(request As UserClassWebExtensionRequest, userClassId As Integer, options As RepositoryUpdateOptions) As Task(Of IEnumerable(Of UserClassWebExtension)) Implements IUserClassWebExtensionRepository.SendUserClassWebExtensionRequestAsync
            Using response As HttpResponseMessage = Await _httpClient.PutAsync(Url(userClassId), request).ConfigureAwait(False)
                response.EnsureSuccessStatusCode()
                Dim text As String = Await response.Content.ReadAsStringAsync().ConfigureAwait(False)
                ' The server answers with the listing; when it sends none, it is read afresh.
                If Not String.IsNullOrWhiteSpace(text) Then
                    Dim listing = JsonConvert.DeserializeObject(Of List(Of UserClassWebExtension))(text)
                    If listing IsNot Nothing Then Return listing
                End If
            End Using
            Return Await GetUserClassWebExtensionListAsync(userClassId, Nothing).ConfigureAwait(False)
        End Function
    End Class
End Namespace

Namespace EvvaLin.Repositories.Interfaces
    Public Class UserRepository
        Inherits REST.RestRepository(Of User)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient)
        End Sub
    End Class

    Public Class UserFolderRepository
        Inherits REST.RestRepository(Of UserFolder)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient)
        End Sub
    End Class

    Public Class RemoteAgentScheduleRepository
        Inherits REST.RestRepository(Of RemoteAgentSchedule)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient)
        End Sub
    End Class

    Public Class DataViewRepository
        Inherits REST.RestRepository(Of DataView)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient)
        End Sub
    End Class

    Public Class DataViewFolderRepository
        Inherits REST.RestRepository(Of DataViewFolder)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient)
        End Sub
    End Class

    Public Class SearchRepository
        Inherits REST.RestRepository(Of Search)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient)
        End Sub
    End Class

    Public Class SearchFolderRepository
        Inherits REST.RestRepository(Of SearchFolder)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient)
        End Sub
    End Class

    ''' <summary>
    ''' Settings of a user by name, under users/{userId}/settings.
    ''' </summary>
    Public Class UserSettingRepository
        Inherits REST.RestRepository(Of UserSetting)
        Public Sub New(httpClient As IHttpClient)
            MyBase.New(httpClient, "usersettings")
        End Sub

        Public Function GetUserSetting(userId As Integer, settingName As String) As UserSetting
            Return GetAll(New RepositoryQueryOptions With {
                .PageSize = 1,
                .Condition = Expression.Create("UserId eq {0} and SettingName eq '{1}'", userId, settingName.Replace("'", "''"))}).FirstOrDefault()
        End Function

        Public Function PatchUserSettingAsync(userId As Integer, settingName As String, options As RepositoryPatchOptions) As Task
            Return PatchAsync(userId & "/" & Uri.EscapeDataString(settingName), options)
        End Function

        ''' <summary>
        ''' Applies the one operation to the user's setting.
        ''' </summary>
        Public Function PatchUserSettingAsync(userId As Integer, settingName As String, operation As RepositoryPatchOperation) As Task
            Return PatchUserSettingAsync(userId, settingName, New RepositoryPatchOptions With {.Operations = New List(Of RepositoryPatchOperation) From {operation}})
        End Function
    End Class

    ''' <summary>
    ''' The picture of a user (users/{id}/avatar).
    ''' </summary>
    Public Class UserAvatarRepository
        Private ReadOnly _httpClient As IHttpClient

        Public Sub New(httpClient As IHttpClient)
            _httpClient = httpClient
        End Sub

        ''' <summary>
        ''' The user's picture; Nothing when the user has none.
        ''' </summary>
        Public Async Function GetById(userId As Object) As Task(Of UserAvatar)
            Using response As HttpResponseMessage = Await _httpClient.GetAsync(String.Format("{0}/users/{1}/avatar", _httpClient.BaseAddress.ToString().TrimEnd("/"c), userId)).ConfigureAwait(False)
                If Not response.IsSuccessStatusCode Then Return Nothing
                Return JsonConvert.DeserializeObject(Of UserAvatar)(Await response.Content.ReadAsStringAsync().ConfigureAwait(False))
            End Using
        End Function
    End Class
End Namespace
