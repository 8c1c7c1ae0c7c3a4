' Fetches locations, clients and computer counts through REST-backed repositories, each method
' implementing a member of IControlCenterDAL. The location and client list reads first clear that
' entity type from _repoCache, so GetAllAsync then runs with the shared _genericQueryOptions on an
' emptied cache entry. The location, client and computer methods catch their own exceptions, log
' them through g_Logger and return a fallback instead of rethrowing. Lists fall back to an empty
' sequence, and counts fall back to zero or to the size of the matching objCache collection.
Imports EvvaLin.Models
Imports EvvaLin.Models.TemporaryApiContracts.WebExtensions
Imports MireVia.ControlCenter.Classes
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports System.Runtime.CompilerServices
Imports System.Threading

Partial Public Class ControlCenterREST
    Implements IControlCenterDAL

#Region " FavoriteCategoryItem "

    Public Function GetUserFavoritesAsync(ByVal userId As Integer) As Threading.Tasks.Task(Of List(Of FavoriteCategoryItem)) Implements IControlCenterDAL.GetUserFavoritesAsync
        Throw New NotImplementedException("Not Implemented.")
    End Function

    Public Sub SaveUserFavorites(ByVal userId As Integer, ByVal favorites As List(Of FavoriteCategoryItem)) Implements IControlCenterDAL.SaveUserFavorites
        Throw New NotImplementedException("Not Implemented.")
    End Sub

    Public Sub SaveUserFavoritesAsync(ByVal userId As Integer, ByVal favorites As List(Of FavoriteCategoryItem)) Implements IControlCenterDAL.SaveUserFavoritesAsync
        Throw New NotImplementedException("Not Implemented.")
    End Sub

#End Region

#Region " ScriptFolder "
    Public Function CreateScriptFolderAsync(name As String, Optional parentId As Integer = 0) As Task(Of Integer) Implements IControlCenterDAL.CreateScriptFolderAsync
        Throw New NotImplementedException("Not Implemented.")
    End Function
#End Region

#Region " Locations "

    Public Async Function GetAllLocationsAsync() As Task(Of IEnumerable(Of Location)) Implements IControlCenterDAL.GetAllLocationsAsync
        Try
            ' Clearing the Location entry first keeps GetAllAsync from returning what an earlier
            ' call left in _repoCache.
            _repoCache.ClearCacheEntity(Of Location)()
            Return Await _repoCache.GetAllAsync(Of Location)(_genericQueryOptions)
        Catch ex As Exception
            g_Logger.LogEvent($"Unable to perform GetAllLocationsAsync with REST-API call. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            LogInnerException(ex)
            ' On failure this returns an empty sequence rather than Nothing, so callers can
            ' enumerate the result without a null check.
            Return Enumerable.Empty(Of Location)
        End Try
    End Function

    Public Async Function GetAllLocationsCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllLocationsCountAsync
        Try
            _repoCache.ClearCacheEntity(Of Location)()
            Dim result = Await _repoCache.GetAllAsync(Of Location)(_genericQueryOptions)
            Return result.Count
        Catch ex As Exception
            g_Logger.LogEvent($"Unable to perform GetAllLocationsCountAsync with REST-API call. Reverting to cache. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            ' If the REST call throws and objCache.Locations holds 12 items, the method returns
            ' 12; if that collection is Nothing, it returns 0.
            If objCache.Locations Is Nothing Then Return 0
            Return objCache.Locations.Count
        End Try
    End Function

#End Region

#Region " Clients "

    Public Async Function GetAllClientsAsync() As Task(Of IEnumerable(Of Client)) Implements IControlCenterDAL.GetAllClientsAsync
        Try
            _repoCache.ClearCacheEntity(Of Client)()
            Return Await _repoCache.GetAllAsync(Of Client)(_genericQueryOptions)
        Catch ex As Exception
            g_Logger.LogEvent($"Error in GetAllClientsAsync: {ex.Message}", EventLogEntryType.Error, 1, False)
            Return Enumerable.Empty(Of Client)
        End Try
    End Function

    Public Async Function GetAllClientsCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllClientsCountAsync
        Try
            ' Unlike GetAllClientsAsync, this goes through _clientRepo and does not clear the
            ' Client cache entry first.
            Dim result = Await _clientRepo.GetAllAsync(_genericQueryOptions)
            Return result.Count
        Catch ex As Exception
            g_Logger.LogEvent($"Unable to perform GetAllClientsCountAsync with REST-API call. Reverting to cache data. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
            If objCache.Clients Is Nothing Then Return 0
            Return objCache.Clients.Count
        End Try
    End Function

#End Region

#Region " Computers "
    Public Async Function GetAllComputersCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllComputersCountAsync
        ' Only the Id field is requested, because the method uses nothing but the number of items
        ' returned.
        Dim options As New EvvaLin.Repositories.RepositoryQueryOptions With {.PageSize = -1}
        options.IncludeField("Id")
        Dim objResult As IEnumerable(Of Computer) = Nothing
        Try
            ' ConfigureAwait(False) lets the continuation run off the caller's synchronization
            ' context, and the Count below needs no UI state.
            objResult = Await ComputerRepository.GetAllAsync(options).ConfigureAwait(False)
        Catch ex As Exception
            g_Logger.LogException(ex)
            ' Any failure yields 0, so a caller cannot tell an error apart from a real count of
            ' zero.
            Return 0
        End Try
        Return objResult.Count
    End Function
#End Region

End Class
