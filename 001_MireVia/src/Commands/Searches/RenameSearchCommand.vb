' Renames a saved search after asking the user for a new name. CanExecute relies on
' IsParameterAcceptable alone, and MayExecute also requires the CanRenameSearches permission.
' Execute turns an id (fetched with GetSearchAsync), a Search, or a list of searches into one
' model and passes it to RenameSearchAsync. RenameSearchAsync prompts through _windowService,
' saves the name with UpdateSearchAsync, and on success publishes an ObjectModifiedEventMessage
' and reloads objCache. Errors while fetching or updating are written to g_Logger and are not
' thrown to the caller.
Imports System.Diagnostics.CodeAnalysis
Imports EvvaLin.Models
Imports EvvaLinCommon
Imports MireVia.Commands
Imports MireVia.LTDataAccess
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces
Imports IxbeDor.Services.WindowService.Enums

Namespace Commands.Searches
Partial Public Class RenameSearchCommand
    Inherits CommandBase
#Region " Constructors "

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="dal">An <see cref="IControlCenterDAL"/> instance used to read/update data.</param>
    ''' <param name="windowService">An <see cref="IWindowService"/> used for showing prompts.</param>
    Public Sub New(dal As IControlCenterDAL, windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService)
        _dal = dal
        _windowService = windowService
    End Sub

#End Region
#Region "Properties"

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Rename Search"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return IxbeDor.Classes.Constants.RenameSearchCommandGuid
        End Get
    End Property

    ''' <summary>
    ''' The shared MessagingService instance, used to tell listeners that a search was modified.
    ''' </summary>
    Private ReadOnly Property MessageService As IMessagingService = MireVia.MessagingService.MessagingService.Instance

#End Region
#Region " Public Methods "

    Public Overrides Function MayExecute(parameter As Object) As Boolean
        Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanRenameSearches) AndAlso IsParameterAcceptable(parameter)
    End Function

    Public Overrides Function CanExecute(parameter As Object) As Boolean
        Return IsParameterAcceptable(parameter)
    End Function

    ''' <summary>
    ''' Async Sub, so the caller cannot await it. Only the id lookup's exceptions are caught here,
    ''' and RenameSearchAsync catches and logs its own errors.
    ''' </summary>
    Public Overrides Async Sub [Execute](parameter As Object)
        If TypeOf parameter Is Integer Then
            Try
                Dim model = Await _dal.GetSearchAsync(CType(parameter, Integer))
                RenameSearchAsync(model)
            Catch e As Exception
                g_Logger.LogEvent($"Error in {CommandName} command. Unable to retrieve search using REST. Message: {e.Message}",
                                          EventLogEntryType.[Error], 1, False)
            End Try
            Return
        End If

        If TypeOf parameter Is Search Then
            RenameSearchAsync(CType(parameter, Search))
            Return
        End If

        If TypeOf parameter Is IEnumerable(Of Search) Then
            Dim models = CType(parameter, IEnumerable(Of Search))
            ' IsParameterAcceptable accepts only one-item lists, so after CanExecute the element
            ' taken here is the only one.
            RenameSearchAsync(models.ElementAt(0))
            Return
        End If
    End Sub

#End Region

#Region " Private Methods "

    Private Async Sub RenameSearchAsync(model As Search)
        ' An empty or whitespace answer stops the rename before anything is changed or sent.
        Dim newName = _windowService.InputBox("What would you like to rename this search to?:", "Rename Search", Nothing, "RENAME", Nothing)
        If String.IsNullOrWhiteSpace(newName) Then Return

        model.Name = newName
        Try
            Dim updatedModel As Search = Await _dal.UpdateSearchAsync(model)
            ' The change is broadcast and the cache reloaded only when the returned model carries
            ' the new name. The message carries the local model, not updatedModel.
            If updatedModel.Name = newName Then
                MessageService.Publish(Of ObjectModifiedEventMessage(Of Search))(New ObjectModifiedEventMessage(Of Search)(model, Nothing))
                objCache.ReloadCache(objdbMain)
            End If
        Catch e As Exception
            g_Logger.LogEvent($"Error in {CommandName} command. Unable to rename search using REST. Message: {e.Message}",
                                      EventLogEntryType.[Error], 1, False)
        End Try
    End Sub

    Private Function IsParameterAcceptable(parameter As Object) As Boolean
        ' An integer id must exist in the cached searches, and the search it names must not be
        ' read only, as below.
        If TypeOf parameter Is Integer Then
            If Not objCache.Searches.ContainsKey(CType(parameter, Integer)) Then Return False
            Dim cachedSearch As Search = _dal.GetSearch(CType(parameter, Integer))
            ' An IsReadOnly with no value is treated the same as read only, so the search is
            ' rejected.
            Return cachedSearch IsNot Nothing AndAlso cachedSearch.IsReadOnly.HasValue AndAlso Not cachedSearch.IsReadOnly.Value
        End If

        Dim model As Search
        If TypeOf parameter Is Search Then
            model = CType(parameter, Search)
        ElseIf TypeOf parameter Is IEnumerable(Of Search) Then
            Dim models = CType(parameter, IEnumerable(Of Search))
            ' Lists must hold exactly one search; empty lists and multi-selections are refused.
            If models.Count <> 1 Then Return False
            model = models.First
        Else
            Return False
        End If

        Dim searchId As Integer = -1

        ' The Id must parse as an integer of at least 1, for example "7" passes while "0" or "abc"
        ' fails, and IsReadOnly must be set and False.
        If (model IsNot Nothing) AndAlso Integer.TryParse(model.Id, searchId) AndAlso searchId >= 1 AndAlso
           model.IsReadOnly.HasValue AndAlso Not model.IsReadOnly.Value Then
            Return True
        End If

        Return False
    End Function

#End Region
End Class
End Namespace
