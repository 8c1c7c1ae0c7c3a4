Imports System.Collections.Concurrent
Imports System.Reflection
Imports HttpClients
Imports EvvaLin.Models
Imports EvvaLin.Repositories.Common
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST

Namespace EvvaLin.RepositoryAccess
    ''' <summary>
    ''' Entities read once from the REST API and kept, per type and id, for the lists that are
    ''' asked for often (clients, locations, groups, folders).
    ''' </summary>
    Public Interface IRepositoryAccessCached
        Function GetByIdCached(Of T As {BaseModel, New})(id As String) As T
        Sub CacheEntity(Of T As {BaseModel, New})(entity As T)
        Sub CacheEntities(Of T As {BaseModel, New})(entities As IEnumerable(Of T))
        Function GetAllCached(Of T As {BaseModel, New})() As IEnumerable(Of T)
        Sub ClearCacheEntity(Of T As {BaseModel, New})()
    End Interface

    ''' <summary>
    ''' Entities read from the REST API.
    ''' </summary>
    Public Interface IRepositoryAccess
        Function GetAllAsync(Of T As {BaseModel, New})(options As RepositoryQueryOptions) As Task(Of IEnumerable(Of T))
    End Interface

    Public Class RepositoryAccessCached
        Implements IRepositoryAccessCached, IRepositoryAccess

        Private ReadOnly _factory As RepositoryFactory
        Private ReadOnly _cache As New ConcurrentDictionary(Of Type, ConcurrentDictionary(Of String, Object))

        Public Sub New(httpClient As IHttpClient)
            _factory = New RepositoryFactory(httpClient)
        End Sub

        Private Function Entries(Of T)() As ConcurrentDictionary(Of String, Object)
            Return _cache.GetOrAdd(GetType(T), Function(key) New ConcurrentDictionary(Of String, Object))
        End Function

        Private Shared Function IdOf(entity As Object) As String
            Return If(entity?.GetType().GetProperty("Id")?.GetValue(entity)?.ToString(), "")
        End Function

        ''' <summary>
        ''' Reads the entities from the server and keeps them.
        ''' </summary>
        Public Async Function GetAllAsync(Of T As {BaseModel, New})(options As RepositoryQueryOptions) As Task(Of IEnumerable(Of T)) Implements IRepositoryAccess.GetAllAsync
            Dim result As IEnumerable(Of T) = Await _factory.Create(Of T)().GetAllAsync(options).ConfigureAwait(False)
            For Each entity As T In result
                CacheEntity(entity)
            Next
            Return result
        End Function

        ''' <summary>
        ''' The entities kept so far; read from the server (all of them) when none are kept.
        ''' </summary>
        Public Function GetAllCached(Of T As {BaseModel, New})() As IEnumerable(Of T) Implements IRepositoryAccessCached.GetAllCached
            Dim kept As ConcurrentDictionary(Of String, Object) = Entries(Of T)()
            If kept.IsEmpty Then Return GetAllAsync(Of T)(New RepositoryQueryOptions With {.PageSize = -1}).ConfigureAwait(False).GetAwaiter().GetResult()
            Return kept.Values.Cast(Of T)().ToList()
        End Function

        Public Function GetByIdCached(Of T As {BaseModel, New})(id As String) As T Implements IRepositoryAccessCached.GetByIdCached
            Dim value As Object = Nothing
            If Entries(Of T)().TryGetValue(id, value) Then Return DirectCast(value, T)
            Dim entity As T = _factory.Create(Of T)().GetById(id)
            If entity IsNot Nothing Then CacheEntity(entity)
            Return entity
        End Function

        Public Async Function GetByIdsAsync(Of T As BaseModel)(ids As IEnumerable(Of String), options As RepositoryQueryOptions) As Task(Of IEnumerable(Of T))
            ' The factory wants a type it can make (New); T is one of the entity types, which all are.
            Dim repository = CType(GetType(RepositoryFactory).GetMethod(NameOf(RepositoryFactory.Create)).MakeGenericMethod(GetType(T)).Invoke(_factory, Nothing), IRepository(Of T))
            Dim result As IEnumerable(Of T) = Await repository.GetByIdsAsync(ids, options).ConfigureAwait(False)
            For Each entity As T In result
                If entity IsNot Nothing Then Entries(Of T)()(IdOf(entity)) = entity
            Next
            Return result
        End Function

        Public Sub CacheEntity(Of T As {BaseModel, New})(entity As T) Implements IRepositoryAccessCached.CacheEntity
            If entity Is Nothing Then Return
            Entries(Of T)()(IdOf(entity)) = entity
        End Sub

        Public Sub CacheEntities(Of T As {BaseModel, New})(entities As IEnumerable(Of T)) Implements IRepositoryAccessCached.CacheEntities
            For Each entity As T In entities
                CacheEntity(entity)
            Next
        End Sub

        Public Sub ClearCacheEntity(Of T As {BaseModel, New})() Implements IRepositoryAccessCached.ClearCacheEntity
            Entries(Of T)().Clear()
        End Sub

        ''' <summary>
        ''' Deletes on the server and forgets the entity.
        ''' </summary>
        Public Async Function DeleteAsync(Of T As {BaseModel, New})(id As String, Optional options As RepositoryDeleteOptions = Nothing) As Task
            Await _factory.Create(Of T)().DeleteAsync(id, options).ConfigureAwait(False)
            Dim removed As Object = Nothing
            Entries(Of T)().TryRemove(id, removed)
        End Function
    End Class
End Namespace
