' Deletes a search folder after the user confirms, first letting them move any searches it holds
' into another folder chosen from a tree dialog. Execute turns the parameter into a folder and
' passes it to DeleteSearchFolderAsync. That method asks QuerySearchFolderDeleteAsync whether to
' go ahead, which runs MoveSearchesFromFolderAsync when the folder is not empty and then asks for
' a final confirmation. Each moved search and the deletion are published through the shared
' messaging instance, and listener exceptions are logged as warnings rather than stopping the
' command. The data layer and window service come from the constructor, while localization and
' messaging come from singletons.
Imports EvvaLin
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports IxbeDor.Classes
Imports IxbeDor.Commands
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Controls.SearchableTree.Enums
Imports IxbeDor.Controls.SearchableTree.Interfaces
Imports IxbeDor.Controls.TreeSelector.Classes
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Enums
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces

Namespace Commands.Searches
Public Class DeleteSearchFolderCommand
    Inherits CommandBase

#Region " Fields "

    Private ReadOnly _dal As IControlCenterDAL
    Private ReadOnly _windowService As IWindowService
    Private ReadOnly _localizationService As EvvaLin.Interfaces.Localization.ILocalizationService = MireVia.Localization.LocalizationService.Instance
    Private ReadOnly _messageService As IMessagingService = MireVia.MessagingService.MessagingService.Instance
    ''' <summary>
    ''' Only search folder models are listed as acceptable for CanExecute; what the False value
    ''' means is decided by CommandHelpers.IsParameterAnAcceptableModel.
    ''' </summary>
    Private ReadOnly _acceptableModels As New Dictionary(Of CommandHelpers.ModelType, Boolean) From {
        {CommandHelpers.ModelType.SearchFolder, False}
    }

#End Region

#Region " Properties "

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Delete Search Folder"
        End Get
    End Property

    Public Overrides ReadOnly Property CommandKey As Guid
        Get
            Return Constants.DeleteSearchFolderCommandGuid
        End Get
    End Property

    Private ReadOnly Property LocalizationService As EvvaLin.Interfaces.Localization.ILocalizationService
        Get
            Return _localizationService
        End Get
    End Property

    Private ReadOnly Property MessageService As IMessagingService
        Get
            Return _messageService
        End Get
    End Property

#End Region

#Region " Constructors "

    Public Sub New(ByVal dal As IControlCenterDAL, ByVal windowService As IWindowService)
        _dal = dal
        _windowService = windowService
    End Sub

#End Region

#Region " Functions "


#Region " Permissions Overrides "

    ''' <summary>
    ''' Depends only on the current user's Search_DeleteFolder permission and ignores the parameter.
    ''' </summary>
    Public Overrides Function MayExecute(ByVal parameter As Object) As Boolean
        Return g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Search_DeleteFolder)
    End Function

#End Region

    Public Overrides Function CanExecute(parameter As Object) As Boolean
        ' An integer parameter is treated as a folder id and is only range-checked, not looked up:
        ' 7 enables the command, while 0 or -3 disable it.
        If TypeOf parameter Is Integer Then Return CInt(parameter) > 0
        Return CommandHelpers.IsParameterAnAcceptableModel(parameter, CommandName, _acceptableModels)
    End Function

    ''' <summary>
    ''' Because this is an Async Sub, control returns to the caller at the first Await, and the
    ''' Boolean result of DeleteSearchFolderAsync is discarded.
    ''' </summary>
    Public Overrides Async Sub Execute(parameter As Object)
        Dim folder As SearchFolder
        If TypeOf parameter Is Integer Then
            ' If the lookup yields Nothing for an unknown id, the null check below ends the
            ' command quietly.
            folder = Await _dal.GetSearchFolderAsync(CInt(parameter))
        ElseIf TypeOf parameter Is SearchFolder Then
            folder = DirectCast(parameter, SearchFolder)
        ElseIf TypeOf parameter Is IEnumerable(Of SearchFolder) Then
            ' For a sequence, only its first folder is deleted; an empty sequence gives Nothing
            ' and stops at the null check.
            folder = DirectCast(parameter, IEnumerable(Of SearchFolder)).ElementAtOrDefault(0)
        Else
            Return
        End If

        If folder Is Nothing Then Return
        Await DeleteSearchFolderAsync(folder)
    End Sub

    Private Async Function DeleteSearchFolderAsync(folder As SearchFolder) As Task(Of Boolean)
        Dim canDelete As Boolean = Await QuerySearchFolderDeleteAsync(folder)
        If canDelete Then
            ' The deletion runs only when QuerySearchFolderDeleteAsync returned True, meaning the
            ' folder is empty or its searches were moved, and the user confirmed.
            Dim result As Boolean = Await _dal.DeleteSearchFolderAsync(Convert.ToInt32(folder.Id))
            If result Then
                Try
                    ' The event is published only after the data layer reports success, and a
                    ' throwing listener still leaves the result True because the folder is already
                    ' gone.
                    MessageService.Publish(New ObjectDeletedEventMessage(Of SearchFolder)(folder, Nothing))
                Catch ex As Exception
                    g_Logger.LogEvent($"An issue noted in '{Me.CommandName}' performing method '{NameOf(MoveSearchesFromFolderAsync)}'. Listener to delete Search Folder message threw an error. Message: {ex.Message}", EventLogEntryType.Warning, 1, False)
                End Try
                Return True
            End If
        End If

        Return False
    End Function

    Private Async Function QuerySearchFolderDeleteAsync(folder As SearchFolder) As Task(Of Boolean)
        Dim totalsearches As Integer = Await _dal.GetSearchCountForFolderAsync(Convert.ToInt32(folder.Id))
        ' An empty folder skips the move prompt and goes straight to the delete confirmation.
        If totalsearches > 0 Then
            ' Declining the move abandons the deletion, and so does a move that is cancelled or
            ' fails; only a successful move falls through to the confirmation.
            If _windowService.ActionableResult($"This folder cannot be deleted because it contains searches. Would you like to move the searches?", "Unable to Delete Search Folder", LocalizationService.GetString("Global", "Move", True).ToUpper) Then
                Dim result As Boolean = Await MoveSearchesFromFolderAsync(folder)
                If Not result Then Return False
            Else
                Return False
            End If
        End If

        ' The final confirmation is asked even after searches were moved, so the user can still
        ' cancel at this point.
        Return _windowService.ActionableResult($"Are you sure you want to delete {folder.Name} (ID {folder.Id})? This cannot be undone.", "Delete Search Folder", "DELETE")
    End Function

    Private Async Function MoveSearchesFromFolderAsync(folderToMoveFrom As SearchFolder) As Task(Of Boolean)
        Try
            Dim foundQueries As New List(Of Search)
            ' Both collections are sorted by name so the tree lists them alphabetically; searches
            ' are copied into a List because matched entries are removed as each folder is
            ' processed.
            Dim allSearchFolders = (Await _dal.GetAllSearchFoldersAsync()).OrderBy(Function(order) order.Name)
            Dim allSearches As List(Of Search) = (Await _dal.GetAllSearchesAsync()).OrderBy(Function(order) order.Name).ToList

            Dim selectorTreeItems As New List(Of ManagedTreeItem)
            For Each folder In allSearchFolders
                Dim intFolderId As Integer = -1
                ' Only folders whose Id parses to a positive integer appear in the tree: Id "12"
                ' becomes key 12, while "0" or "abc" are left out.
                If Integer.TryParse(folder.Id, intFolderId) AndAlso intFolderId >= 1 Then
                    ' The source folder is still listed, but its item is built with the final
                    ' argument False, while every other folder gets True.
                    If folder.Id = folderToMoveFrom.Id Then
                        selectorTreeItems.Add(New ManagedTreeItem(folder.Name, intFolderId, EvvaLin.Interfaces.ManagedType.SearchFolder, True, False, Nothing, Nothing, False, False))
                    Else
                        selectorTreeItems.Add(New ManagedTreeItem(folder.Name, intFolderId, EvvaLin.Interfaces.ManagedType.SearchFolder, True, False, Nothing, Nothing, False, True))
                    End If
                End If
            Next

            ' Populate the selectorTreeItems with each search (as a child) in the appropriate parent.
            For Each selectorFolder In selectorTreeItems
                Dim folderSearches As New List(Of Search)
                For Each search As Search In allSearches
                    If search.SearchFolder IsNot Nothing AndAlso Not String.IsNullOrEmpty(search.SearchFolder.Id) Then
                        ' Searches in the source folder are gathered here whether or not their Ids
                        ' parse; the Contains check stops duplicates, since this inner loop runs
                        ' again for every tree folder.
                        If search.SearchFolder.Id = folderToMoveFrom.Id AndAlso Not foundQueries.Contains(search) Then foundQueries.Add(search)

                        Dim searchedFolderId As Integer = -1
                        Dim searchId As Integer = -1
                        ' A search becomes a child only if its Id and its folder Id both parse to
                        ' positive integers and the folder Id equals this tree item's Key.
                        If Integer.TryParse(search.Id, searchId) AndAlso searchId >= 1 AndAlso Integer.TryParse(search.SearchFolder.Id, searchedFolderId) AndAlso searchedFolderId >= 1 AndAlso selectorFolder.Key = searchedFolderId Then
                            selectorFolder.Children.Add(New ManagedTreeItem(search.Name, searchId, EvvaLin.Interfaces.ManagedType.Search, False, False, Nothing, Nothing, False, True), False)
                            folderSearches.Add(search)
                        End If
                    End If
                Next

                For Each query In folderSearches
                    ' Matched searches are removed by Id after the inner loop rather than during
                    ' it, which would break the For Each enumeration; this also shortens the scan
                    ' for later folders.
                    allSearches.RemoveAll(Function(rom) rom.Id = query.Id)
                Next
            Next

            Dim selectorModel As New TreeSelectorViewModel(New SearchableTreeViewModel(selectorTreeItems, False, Integer.MaxValue, TreeSelectionMode.Single, True), "Select where to move searches", LocalizationService.GetString("Global", "Move", True).ToUpper())
            Dim userSelection As DialogResult = _windowService.ShowModal(selectorModel, "Move Searches", True)
            ' Any dialog result other than OK aborts the move, and through it the deletion.
            If userSelection <> DialogResult.OK Then Return False

            Dim selection As ISearchableTreeItem = Nothing

            Try
                selection = selectorModel.SearchableTreeViewModel.SelectedItem
            Catch ex As NullReferenceException
                g_Logger.LogEvent($"An error occured in '{CommandName}' performing method '{NameOf(MoveSearchesFromFolderAsync)}'. Could not find Folder Id.", EventLogEntryType.Error, 1, False)
                Return False
            Catch ex As InvalidCastException
                g_Logger.LogEvent($"An error occured in '{CommandName}' performing method '{NameOf(MoveSearchesFromFolderAsync)}'. Unable to cast selected item to ISearchableTreeItem.", EventLogEntryType.Error, 1, False)
                Return False
            End Try

            For Each foundQuery In foundQueries
                ' Each search is moved by rewriting its folder Id with the selected key as a
                ' string and saving it. Updates go one at a time, so an exception partway leaves
                ' earlier searches already moved while the method returns False.
                foundQuery.SearchFolder.Id = selection.Key.ToString
                Dim updatedModel As Search = Await _dal.UpdateSearchAsync(foundQuery)
                Try
                    ' The model returned by the data layer, not the local copy, is what gets
                    ' published.
                    MessageService.Publish(New ObjectModifiedEventMessage(Of Search)(updatedModel, Nothing))
                Catch ex As Exception
                    g_Logger.LogEvent($"An issue noted in '{Me.CommandName}' performing method '{NameOf(MoveSearchesFromFolderAsync)}'. Listener to update Search message threw an error. Message: {ex.Message}", EventLogEntryType.Warning, 1, False)
                End Try
            Next

            Return True
        Catch ex As Exception
            ' Any other exception shows a dialog and is logged, and the False result cancels the
            ' folder deletion.
            _windowService.ShowDialog($"An error occured moving searches. Please see logs for more details. Exiting command.", $"Unable to Delete Folder", DialogButtons.Ok)
            g_Logger.LogEvent($"An error occured in '{CommandName}' performing method '{NameOf(MoveSearchesFromFolderAsync)}'. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
        End Try

        Return False
    End Function

#End Region
End Class
End Namespace
