Option Strict On
Option Infer On

Imports EvvaLinCommon
Imports System.Text
Imports IxbeDor.Services.WindowService.Interfaces
Imports System.Text.RegularExpressions
Imports EvvaLin.Interfaces
Imports Devart.Data.MySql
Imports System.Threading.Tasks
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models
Imports IxbeDor.Controls.SearchableTree.Classes
Imports IxbeDor.Controls.SearchableTree.Enums
Imports IxbeDor.Controls.TreeSelector.Classes
Imports IxbeDor.Services.WindowService.Enums
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces

Namespace Commands.Searches
    ''' <summary>
    ''' Command that deletes a saved search. References in groups, backup jobs, group monitors,
    ''' group scripts and scheduled scripts must be moved to another search of the same type before
    ''' the delete can go ahead.
    ''' </summary>
    Public Class DeleteSearchCommand
        Inherits CommandBase

        Public Sub New(restDal As IControlCenterDAL, windowService As IWindowService)
            _dal = restDal
            _windowService = windowService
        End Sub

        Private ReadOnly _dal As IControlCenterDAL
        Private ReadOnly _windowService As IWindowService

#Region "SQL Strings"
        ''' <summary>
        ''' The five counts are added into one number. The ScheduledScripts part counts rows with
        ''' any GroupId, while the name listing only reports rows with GroupId = 0, so the count can
        ''' be positive while the listing comes back empty.
        ''' </summary>
        Private ReadOnly _countSQL As String = "SELECT (SELECT COUNT(*) FROM `MasterGroups` WHERE `AutoJoinScript`={0}) + (SELECT COUNT(*) FROM `GroupBackupJobs` WHERE `SearchID`={0}) + (SELECT COUNT(*) FROM `GroupAgents` WHERE `SearchID`={0}) + (SELECT COUNT(*) FROM `GroupScripts` WHERE `SearchID`={0}) + (SELECT COUNT(*) FROM `ScheduledScripts` WHERE `SearchID`={0});"
        Private ReadOnly _updateMasterGroupsSQL As String = "UPDATE `MasterGroups` SET `AutoJoinScript` =  @newValue WHERE `AutoJoinScript` = @oldValue;"
        Private ReadOnly _updateBackupJobsSQL As String = "UPDATE `GroupBackupJobs` SET `SearchID` =  @newValue WHERE `SearchID` = @oldValue;"
        Private ReadOnly _updateGroupAgents As String = "UPDATE `GroupAgents` SET `SearchID` =  @newValue WHERE `SearchID` = @oldValue;"
        Private ReadOnly _updateGroupScripts As String = "UPDATE `GroupScripts` SET `SearchID` = @newValue WHERE `SearchID` = @oldValue;"
        Private ReadOnly _updateScheduledScripts As String = "UPDATE `ScheduledScripts` SET `SearchID` = @newValue WHERE `SearchID` = @oldValue;"
        Private ReadOnly _getMasterGroupNamesSQL As String = "SELECT CONCAT(`Name`, ' (ID ', `GroupId`, ')') FROM `MasterGroups` WHERE `AutoJoinScript` = @searchId;"
        ''' <summary>
        ''' LEFT JOIN keeps jobs whose group row is gone. MySQL's CONCAT returns NULL when any
        ''' argument is NULL, so such a job is listed as an empty entry.
        ''' </summary>
        Private ReadOnly _getBackupJobNamesSQL As String = "SELECT CONCAT('Group: ', `MasterGroups`.`Name`, ' (GroupJobId ', `GroupBackupJobs`.`GroupJobID`, ')') FROM `GroupBackupJobs` LEFT JOIN `MasterGroups` ON `GroupBackupJobs`.`GroupId` = `MasterGroups`.`GroupId` WHERE `SearchID` = @searchId;"
        Private ReadOnly _getGroupAgentNames As String = "SELECT CONCAT(`Name`, ' (Group Id ', `GroupId`, ') (Agent Id ', `AgentId`, ')') FROM `GroupAgents` WHERE `SearchID` = @searchId;"
        ''' <summary>
        ''' IFNULL puts 'Missing Group' in the text when the group row is gone, instead of producing
        ''' a NULL line.
        ''' </summary>
        Private ReadOnly _getGroupScriptNames As String = "SELECT CONCAT(IFNULL((SELECT `Name` FROM `MasterGroups` WHERE `MasterGroups`.`GroupId` = `GroupScripts`.`GroupId`), 'Missing Group'), ' (', `GroupId`, ')')AS ScriptData FROM `GroupScripts` WHERE `SearchId` = @searchId;"
        ''' <summary>
        ''' The owner label is checked in the order client, location, computer. A row with none of
        ''' these ids above 0 is labelled Global.
        ''' </summary>
        Private ReadOnly _getScheduledScriptsNames As String = "SELECT IF(ClientId > 0, CONCAT('Client: ', IFNULL((SELECT `Name` FROM `Clients` WHERE `Clients`.`ClientId` = `ScheduledScripts`.`ClientId`), CONCAT('Missing Client (', ClientId,')'))), IF(LocationId > 0, CONCAT('Location: ', IFNULL((SELECT `Name` FROM `Locations` WHERE `Locations`.`LocationId` = `ScheduledScripts`.`LocationId`), CONCAT('Missing Location (', LocationId, ')'))), IF(ComputerId > 0, CONCAT('Computer: ', IFNULL((SELECT `Name` FROM `Computers` WHERE `Computers`.`ComputerId` = `ScheduledScripts`.`ComputerId`), CONCAT('Missing Computer (', ComputerId, ')'))), 'Global')))AS ScriptData FROM `ScheduledScripts` WHERE `GroupId` = 0 AND SearchId = @searchId;"
#End Region

#Region "Properties"

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Delete Search"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return IxbeDor.Classes.Constants.DeleteSearchCommandGuid
            End Get
        End Property

        Private ReadOnly Property EvvaLinConnectionFactory As IEvvaLinConnectionFactory = New EvvaLinConnection.EvvaLinConnectionFactory
        Private ReadOnly Property LocalizationService As ILocalizationService = MireVia.Localization.LocalizationService.Instance
        Private ReadOnly Property MessageService As IMessagingService = MireVia.MessagingService.MessagingService.Instance
#End Region

        ''' <summary>
        ''' Checks if someone has permissions to delete searches. Based on that permission, and if this "may run" at all
        ''' (like a command for a specific context menu only), respond with True or false.
        ''' </summary>
        ''' <param name="parameter">Not used on this Overload.</param>
        ''' <returns>True or false, depending on whether or not commands in this class should run based on permissions.</returns>
        Public Overrides Function MayExecute(ByVal parameter As Object) As Boolean
            Return g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.SearchAddEditDelete)
        End Function

        ''' <summary>
        ''' Only the parameter is checked here. The permission check is in MayExecute.
        ''' </summary>
        Public Overrides Function CanExecute(parameter As Object) As Boolean
            Return IsParameterAcceptable(parameter)
        End Function

        ''' <summary>
        ''' Check if the parameter passed is an integer or Search object that represents a search item. It then sends the request off to be accomplished.
        ''' </summary>
        ''' <param name="parameter">Should be a Search or an Integer</param>
        Public Overrides Async Sub Execute(parameter As Object)
            'Check parameter types...
            If TypeOf parameter Is Integer Then
                Await DeleteSearchAction(_dal.GetSearch(CInt(parameter)))
            ElseIf TypeOf parameter Is Search Then
                Await DeleteSearchAction(CType(parameter, Search))
            ElseIf TypeOf parameter Is IEnumerable(Of Search) Then
                ' Single throws unless exactly one search is passed. CanExecute returns False for
                ' any other count.
                Await DeleteSearchAction(CType(parameter, IEnumerable(Of Search)).Single)
            End If
        End Sub

        ''' <summary>
        ''' Creates the user dialogs and back end code for removing a search from the database
        ''' </summary>
        ''' <param name="searchModel">A Search entity to be deleted</param>
        Private Async Function DeleteSearchAction(searchModel As Search) As Task(Of Boolean)

            ' Id is converted here, so an Id that is not numeric throws before any query runs.
            Dim searchId As Integer = Convert.ToInt32(searchModel.Id)
            'Check to ensure that this search doesn't have connections to items in the databases
            If ItemsUsingSearchCount(searchId) > 0 Then
                Try
                    If Not Await ReplaceItemsUsingSearchWithNewSearch(searchModel) Then
                        Return False
                    End If
                Catch ex As Exception
                    ' The exceptions thrown by the replace method already carry its name and are
                    ' logged as they are. Any other failure gets the command and method name added
                    ' first.
                    If Not ex.Message.Contains(NameOf(ReplaceItemsUsingSearchWithNewSearch)) Then
                        g_Logger.LogEvent($"An error occured in '{CommandName}' performing method '{NameOf(ReplaceItemsUsingSearchWithNewSearch)}'. Message: {ex.Message}", EventLogEntryType.Error, 1, False)
                    Else
                        g_Logger.LogEvent(ex.Message, EventLogEntryType.Error, 1, False)
                    End If

                    _windowService.ShowDialog($"Unable to replace {searchModel.Name} (ID {searchId}) in dependent items. Please see the logs for more information.", "Replace Failed", DialogButtons.OK)
                    Return False
                End Try
            End If

            ' Confirmation is asked only after any replacement. If the user declines here,
            ' dependent rows already point at the new search and are not reverted.
            If Not _windowService.ActionableResult($"Are you sure you want to delete {searchModel.Name} (ID {searchId})? This cannot be undone.", "Delete Search", LocalizationService.GetString("Global", "Delete", True).ToUpperInvariant) Then
                Return False
            End If

            ' The audit entry and the deleted-object message are only produced when the delete
            ' reports success.
            If Await _dal.DeleteSearchAsync(searchId) Then
                _dal.AuditAction($"Delete Search '{searchModel.Name}' Id:({searchId})", AuditActions.Delete, searchId, "")

                'Notify rest of application
                MessageService.Publish(New ObjectDeletedEventMessage(Of Search)(searchModel, Nothing))

                Return True
            Else
                ' A failed delete leaves any replacements made above in place.
                _windowService.ShowDialog($"Unable to delete {searchModel.Name} (ID {searchId}). Please see the logs for more information.", "Delete Failed", DialogButtons.OK)
                Return False
            End If
        End Function

        ''' <summary>
        ''' Checks to see if the items using search exist in the database.
        ''' </summary>
        ''' <param name="searchId">The id associated with the search being removed.</param>
        ''' <returns>Returns the count of how many items are attached to the searchId provided.</returns>
        Private Function ItemsUsingSearchCount(searchId As Integer) As Integer
            Dim count As Integer
            Using connection As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
                ' {0} is filled with an Integer, so only a number ends up in the query text.
                count = Convert.ToInt32(connection.ExecuteScalarQuery(String.Format(_countSQL, searchId)))
            End Using

            Return count
        End Function

        ''' <summary>
        ''' Handles user dialog and back-end code for replacing searches in entities using the search being deleted
        ''' </summary>
        ''' <param name="searchNeedingReplaced">The Entity that needs to have it's references replaced</param>
        ''' <returns>Returns true if the references were replaced, and false if the user cancels</returns>
        Private Async Function ReplaceItemsUsingSearchWithNewSearch(searchNeedingReplaced As Search) As Task(Of Boolean)
            Dim strMessage As String = GetSearchDependantItemNames(Convert.ToInt32(searchNeedingReplaced.Id))
            ' After this notice the method does not return; it goes on to the replacement picker
            ' just as if the user had chosen Replace.
            If String.IsNullOrWhiteSpace(strMessage) Then
                _windowService.ShowDialog("The search selected is attached to a group: auto join, backup job, or monitor. The search cannot be deleted until the search is replaced.",
                                          "Unable to Delete Search", DialogButtons.OK)
            ElseIf Not _windowService.ActionableResult("The search selected is attached to a scheduled script or group: auto join, backup job, or monitor. The search cannot be deleted. Would you Like to replace the search in these items?" & vbCrLf & vbCrLf & strMessage,
                                          "Unable to Delete Search", LocalizationService.GetString("Global", "Replace", True).ToUpperInvariant) Then
                Return False
            End If

            'Get Folders
            Dim foldersForReplacing As IEnumerable(Of SearchFolder) = (Await _dal.GetAllSearchFoldersAsync()).OrderBy(Function(order) order.Name)

            ' Only searches of the same SearchType as the one being deleted are offered as
            ' replacements.
            Dim searchesForReplacing As List(Of Search) = (Await _dal.GetAllSearchesAsync()).Where(
                Function(filter)
                    Return filter.SearchType.Value = searchNeedingReplaced.SearchType.Value
                End Function).OrderBy(Function(order) order.Name).ToList

            Dim searchableTreeItemsForConsideration As New List(Of ManagedTreeItem)
            For Each folder In foldersForReplacing
                Dim id = -1
                ' Folders with a non-numeric id or an id below 1 are left out. Searches filed
                ' under them match no folder and are never shown.
                If Integer.TryParse(folder.Id, id) AndAlso id >= 1 Then
                    searchableTreeItemsForConsideration.Add(New ManagedTreeItem(folder.Name, id, ManagedType.SearchFolder, True, False, Nothing, Nothing, False, False))
                End If
            Next folder
            Dim searchableTreeItemsForShowing As New List(Of ManagedTreeItem)
            ' Searches are placed in this loop, so when no folder has a usable id the loop never
            ' runs and no search is offered, not even root-level ones.
            For Each folderItem In searchableTreeItemsForConsideration

                Dim searchesForRemoval As New List(Of Search)
                For Each candidate In searchesForReplacing

                    Dim folderId = -1
                    Dim searchId = -1
                    If Not Integer.TryParse(candidate.Id, searchId) OrElse searchId < 1 Then
                        searchesForRemoval.Add(candidate)
                    ElseIf Not Integer.TryParse(candidate.SearchFolder.Id, folderId) OrElse folderId < 1 Then
                        ' A search whose folder id is missing or below 1 is treated as root level.
                        ' It is collected once, because it is removed from the candidate list
                        ' after the first folder pass. The fourth argument is False only for the
                        ' search being deleted.
                        searchableTreeItemsForShowing.Add(New ManagedTreeItem(candidate.Name, searchId, ManagedType.Search, candidate.Id <> searchNeedingReplaced.Id, False, Nothing, Nothing, False, True))
                        searchesForRemoval.Add(candidate)
                    ElseIf folderId = folderItem.Key Then
                        folderItem.Children.Add(New ManagedTreeItem(candidate.Name, searchId, ManagedType.Search, candidate.Id <> searchNeedingReplaced.Id, False, Nothing, Nothing, False, True) With {.Parent = folderItem, .ParentKey = folderItem.Key}, False)
                        searchesForRemoval.Add(candidate)
                    End If
                Next

                ' Removing placed searches keeps each one from being added under more than one
                ' folder, and shortens the scan for later folders.
                For Each searchId In searchesForRemoval
                    searchesForReplacing.RemoveAll(Function(rom) rom.Id = searchId.Id)
                Next
            Next folderItem
            ' Root-level searches are appended after all folders, so they appear below them in the
            ' tree.
            searchableTreeItemsForConsideration.AddRange(searchableTreeItemsForShowing)

            Dim replacementSearchDialog As New TreeSelectorViewModel(
                New IxbeDor.Controls.SearchableTree.Classes.SearchableTreeViewModel(
                    searchableTreeItemsForConsideration, False, Int32.MaxValue, TreeSelectionMode.Single, True),
                    "Select which search to replace with", LocalizationService.GetString("Global", "Replace", True).ToUpper)

            ' Cancelling the picker returns False before any row is changed.
            If _windowService.ShowModal(replacementSearchDialog, "Replace Search", True) <> DialogResult.OK Then
                Return False
            End If
            Dim selectedId As Integer = -1
            Try
                ' SelectedItem is Nothing when OK is pressed with no selection. The rethrown
                ' message names this method so the caller logs it unchanged.
                selectedId = replacementSearchDialog.SearchableTreeViewModel.SelectedItem.Key
            Catch ex As NullReferenceException

                Throw New NullReferenceException(String.Format("An error occured in '{0}' performing method '{1}'. Could not find Search Id.",
                                                               CommandName, NameOf(ReplaceItemsUsingSearchWithNewSearch)))
            End Try
            ' Folder nodes share the tree with searches, so their keys are not search ids.
            If searchableTreeItemsForConsideration.Except(searchableTreeItemsForShowing).Any(Function(folderNode) ReferenceEquals(folderNode, replacementSearchDialog.SearchableTreeViewModel.SelectedItem)) Then

                Throw New ArgumentException(String.Format("An error occured in '{0}' performing method '{1}'. Selected item is a folder, not a search.",
                                                               CommandName, NameOf(ReplaceItemsUsingSearchWithNewSearch)))
            End If
            ' Every search placed in the tree has an id of 1 or more, so a key below 1 cannot be
            ' used as a replacement.
            If selectedId < 1 Then

                Throw New ArgumentOutOfRangeException(String.Format("An error occured in '{0}' performing method '{1}'. Selected Search Id is less than 1.",
                                                               CommandName, NameOf(ReplaceItemsUsingSearchWithNewSearch)))
            End If
            ' The updates run one after another and this method does not open a transaction. If
            ' one throws, the tables updated before it keep the new search id while the search
            ' itself is not deleted.
            ReplaceSearchDatabaseAction(Convert.ToInt32(searchNeedingReplaced.Id), selectedId)
            Return True
        End Function

        ''' <summary>
        ''' Takes the current searchID, and replaces it with the new searchID in every record that references it. This is a back end database function.
        ''' </summary>
        ''' <param name="oldSearchId">The Search being deleted, which must be replaced.</param>
        ''' <param name="newSearchId">The new search to associate the oldSearchId with wherever possible.</param>
        Private Sub ReplaceSearchDatabaseAction(oldSearchId As Integer, newSearchId As Integer)
            Using connection As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
                Dim searchParameters As New List(Of IQueryParameter)
                searchParameters.Add(New QueryParameter("@newValue", newSearchId.ToString))
                searchParameters.Add(New QueryParameter("@oldValue", oldSearchId.ToString))
                connection.ExecuteNonQuery(New ParameterizedQuery With {.Query = _updateBackupJobsSQL, .Parameters = searchParameters})
                connection.ExecuteNonQuery(New ParameterizedQuery With {.Query = _updateGroupAgents, .Parameters = searchParameters})
                connection.ExecuteNonQuery(New ParameterizedQuery With {.Query = _updateGroupScripts, .Parameters = searchParameters})
                connection.ExecuteNonQuery(New ParameterizedQuery With {.Query = _updateMasterGroupsSQL, .Parameters = searchParameters})
                connection.ExecuteNonQuery(New ParameterizedQuery With {.Query = _updateScheduledScripts, .Parameters = searchParameters})
            End Using
        End Sub

        ''' <summary>
        ''' Gathers information from several entities that are connected to a SearchId. This is a back end database function.
        ''' </summary>
        ''' <param name="searchId">The searchId for checking for entity relationships</param>
        ''' <returns>Returns information for the user to be informed of the dependencies on the particular search they are trying to delete</returns>
        Private Function GetSearchDependantItemNames(searchId As Integer) As String

            Dim strMessage As New StringBuilder

            Dim searchParameters As New List(Of IQueryParameter)
            searchParameters.Add(New QueryParameter("@searchId", searchId.ToString()))

            Using dbCon As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
                Using ds = dbCon.ExecuteQuery(New ParameterizedQuery With {.Query = _getMasterGroupNamesSQL, .Parameters = searchParameters})
                    If Not IsDataSetEmpty(ds) Then
                        strMessage.Append("Groups Auto Join: " & vbNewLine)
                        strMessage.Append(String.Join(", ", ds.Tables(0).Rows.OfType(Of DataRow).Select(Function(item) item(0).ToString)))
                    End If
                End Using

                Using ds = dbCon.ExecuteQuery(New ParameterizedQuery With {.Query = _getBackupJobNamesSQL, .Parameters = searchParameters})
                    If Not IsDataSetEmpty(ds) Then
                        ' A blank line separates sections only when an earlier section was
                        ' written, so the text never starts with empty lines.
                        If strMessage.Length > 0 Then strMessage.Append(vbCrLf & vbCrLf)
                        strMessage.Append("Group Backup Jobs: " & vbNewLine)
                        strMessage.Append(String.Join(", ", ds.Tables(0).Rows.OfType(Of DataRow).Select(Function(item) item(0).ToString)))
                    End If
                End Using

                Using ds = dbCon.ExecuteQuery(New ParameterizedQuery With {.Query = _getGroupAgentNames, .Parameters = searchParameters})
                    If Not IsDataSetEmpty(ds) Then
                        If strMessage.Length > 0 Then strMessage.Append(vbCrLf & vbCrLf)
                        strMessage.Append("Group Monitors: " & vbNewLine)
                        strMessage.Append(String.Join(", ", ds.Tables(0).Rows.OfType(Of DataRow).Select(Function(item) item(0).ToString)))
                    End If
                End Using

                Using ds = dbCon.ExecuteQuery(New ParameterizedQuery With {.Query = _getGroupScriptNames, .Parameters = searchParameters})
                    If Not IsDataSetEmpty(ds) Then
                        If strMessage.Length > 0 Then strMessage.Append(vbCrLf & vbCrLf)
                        strMessage.Append("Group Scripts: " & vbNewLine)
                        strMessage.Append(String.Join(", ", ds.Tables(0).Rows.OfType(Of DataRow).Select(Function(item) item(0).ToString)))
                    End If
                End Using

                Using ds = dbCon.ExecuteQuery(New ParameterizedQuery With {.Query = _getScheduledScriptsNames, .Parameters = searchParameters})
                    If Not IsDataSetEmpty(ds) Then
                        If strMessage.Length > 0 Then strMessage.Append(vbCrLf & vbCrLf)
                        strMessage.Append("Scheduled Scripts: " & vbNewLine)
                        strMessage.Append(String.Join(", ", ds.Tables(0).Rows.OfType(Of DataRow).Select(Function(item) item(0).ToString)))
                    End If
                End Using
            End Using

            Return strMessage.ToString

        End Function

        ''' <summary>
        ''' Gets the delete process enabled/disabled by comparing against what is passed to this function.
        ''' </summary>
        ''' <param name="parameter">Should be a Search or an Integer</param>
        ''' <returns>Returns false if the parameter was not what we wanted, or the search ID is not in the cache, or if that 
        ''' item is registered as read only.</returns>
        Private Function IsParameterAcceptable(parameter As Object) As Boolean
            'Check parameter type...
            If TypeOf parameter Is Integer Then
                'If it's in the cache, load it and check that it is not read only.
                'If we cant see it, then we can't delete it, so dont bother checking
                If Not objCache.Searches.ContainsKey(CInt(parameter)) Then Return False
                Dim cachedSearch As Search = _dal.GetSearch(CInt(parameter))
                Return cachedSearch IsNot Nothing AndAlso cachedSearch.IsReadOnly IsNot Nothing AndAlso Not cachedSearch.IsReadOnly.Value
            Else
                'Get an Search model base on the parameter...
                Dim SearchItem As Search
                If TypeOf parameter Is Search Then
                    SearchItem = CType(parameter, Search)
                ElseIf TypeOf parameter Is IEnumerable(Of Search) Then
                    Dim Searches = CType(parameter, IEnumerable(Of Search))
                    ' A multi-selection makes the command unavailable rather than deleting the
                    ' first item.
                    If Searches.Count <> 1 Then Return False
                    SearchItem = Searches.First
                Else
                    Return False
                End If

                Dim SearchId As Integer = -1
                '...then, check it's perimters to see if we can delete it. (integer, existing, not read only).
                Return Not SearchItem Is Nothing AndAlso Integer.TryParse(SearchItem.Id, SearchId) AndAlso
                    SearchId >= 1 AndAlso SearchItem.IsReadOnly IsNot Nothing AndAlso Not SearchItem.IsReadOnly.Value
            End If
        End Function

    End Class
End Namespace
