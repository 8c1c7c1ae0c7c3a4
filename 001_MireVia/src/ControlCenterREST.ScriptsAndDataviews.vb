' Gives the control center read and write access to scripts, script folders, dataviews and
' dataview folders through REST repositories. List reads go through
' RetrieveAllModelsThroughCacheAsync, which takes the repository, an id selector, a page size (100
' for scripts, 250 for dataviews), optional query options and an optional name selector. Patches
' and deletes call ScriptRepo directly. Only the two script list reads catch errors, log them and
' return an empty list; the other methods let exceptions reach the caller.
Imports System.Threading
Imports Automate.HttpClients
Imports EvvaLin.Repositories
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports EvvaLin.Models
Imports EvvaLin.Repositories.REST
Imports EvvaLin.RepositoryAccess

Partial Public Class ControlCenterREST
    Implements IControlCenterDAL

    Public Async Function GetScriptFolderHierarchyAsync(cancellationToken As CancellationToken) As Task(Of IEnumerable(Of ScriptFolder)) Implements IControlCenterDAL.GetScriptFolderHierarchyAsync
        Dim queryOptions = New RepositoryQueryOptions With
            {
                .PageSize = -1
            }
        ' The folder hierarchy is fetched straight from the repository, not through the cache
        ' helper.
        Return Await ScriptFolderRepo.GetScriptFoldersHierarchyAsync(queryOptions, cancellationToken)
    End Function

    Public Async Function GetAllScriptsByFolderIdAsync(scriptFolderId As Integer) As Task(Of IEnumerable(Of Script)) Implements IControlCenterDAL.GetAllScriptsByFolderIdAsync
        Try
            ' The folder id is put straight into the condition text, so folder 7 gives "folder.id
            ' = 7".
            Dim options As New RepositoryQueryOptions With
            {
                .Condition = Expression.Create($"folder.id = {scriptFolderId}")
            }

            Return Await RetrieveAllModelsThroughCacheAsync(ScriptRepo, Function(x) x.Id, 100, options, Function(x) x.Name)
        Catch ex As Exception
            ' The failure is logged as an error event with id 1, and the caller gets an empty list
            ' instead of an exception.
            g_Logger.LogEvent("Unable to perform GetAllScriptsByFolderId with REST-API call. Message: " & ex.Message, EventLogEntryType.[Error], 1, False)
            Return Enumerable.Empty(Of Script)()
        End Try
    End Function

    Public Async Function PatchScriptAsync(id As String, patchOperations As IEnumerable(Of RepositoryPatchOperation)) As Task(Of Script) Implements IControlCenterDAL.PatchScriptAsync
        ' A null list and an empty list both raise ArgumentNullException, so every patch carries
        ' at least one operation.
        If patchOperations Is Nothing OrElse patchOperations.Count = 0 Then
            Throw New ArgumentNullException(NameOf(patchOperations))
        End If

        Dim options As New RepositoryPatchOptions()
        options.Operations.AddRange(patchOperations)

        Return Await ScriptRepo.PatchAsync(id, options)
    End Function

    Public Async Function GetAllScriptsAsync() As Task(Of IEnumerable(Of Script)) Implements IControlCenterDAL.GetAllScriptsAsync
        Try
            Return Await RetrieveAllModelsThroughCacheAsync(ScriptRepo, Function(x) x.Id, 100,
                Nothing, Function(x) x.Name)
        Catch ex As Exception
            g_Logger.LogEvent("Unable to perform GetAllScriptsAsync with REST-API call. Message: " & ex.Message, EventLogEntryType.[Error], 1, False)
            Return Enumerable.Empty(Of ScriptModel)()
        End Try
    End Function

    Public Async Function DeleteScriptAsync(ScriptId As String) As Task Implements IControlCenterDAL.DeleteScriptAsync
        Await ScriptRepo.DeleteAsync(ScriptId, New RepositoryDeleteOptions())
    End Function

    Public Async Function GetAllDataviewFoldersAsync() As Task(Of IEnumerable(Of DataViewFolder)) Implements IControlCenterDAL.GetAllDataviewFoldersAsync
        ' Folders are read unfiltered and with no name selector.
        Return Await RetrieveAllModelsThroughCacheAsync(DataviewFolderRepo, Function(x) x.Id, 250, Nothing, Nothing)
    End Function

    Public Async Function GetAllDataviewsAsync(Optional dataviewFolderId As Integer = 0) As Task(Of IEnumerable(Of DataView)) Implements IControlCenterDAL.GetAllDataviewsAsync

        Dim dataviewOptions As RepositoryQueryOptions = Nothing
        ' Only a positive id adds a filter: 12 gives "FolderId eq 12", while the default 0 or a
        ' negative id returns dataviews from all folders.
        If dataviewFolderId > 0 Then
            dataviewOptions = New RepositoryQueryOptions()
            dataviewOptions.Condition = Expression.Create($"FolderId eq {dataviewFolderId}")
        End If

        Return Await RetrieveAllModelsThroughCacheAsync(DataviewRepo, Function(x) x.Id, 250, dataviewOptions, Nothing)
    End Function
End Class
