#Region " Imports "

Imports System.Data.Common
Imports System.Diagnostics.CodeAnalysis
Imports System.Threading
Imports System.Threading.Tasks
Imports DevExpress.Xpf.Core.ServerMode
Imports IxbeDor.REST
Imports EvvaLin.Models
Imports EvvaLin.Models.TemporaryApiContracts.WebExtensions
Imports EvvaLin.Repositories
Imports MireVia.ControlCenter.Classes
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports System.Text
Imports EvvaLin.Models.TemporaryApiContracts.Search
Imports Interfaces

#End Region ' Imports

Partial Public Class ControlCenterDAL
    Implements Interfaces.IControlCenterDAL

#Region " Private Methods "

#End Region ' Private Methods

#Region "Public Methods"

    ' <summary>
    ' Deletes a specified user folder asynchronously.
    ' </summary>
    ' <param name="id">The identifier of the user folder being deleted.</param>
    ' <returns>A task representing the asynchronous operation, whose result vslue is
    ' <c>True</c> if the delete operation succeeded; otherwise, <c>False</c>.</returns>

    Private Function DeleteUserFolderAsync(id As String) As Task(Of Boolean) Implements IControlCenterDAL.DeleteUserFolderAsync
        Throw New NotImplementedException()
    End Function

    ' <summary>
    ' Gets the total number of users.
    ' </summary>
    ' <returns>The number of users in the database.</returns>
    Public Function GetAllUsersCount() As Integer Implements IControlCenterDAL.GetAllUsersCount
        Throw New NotImplementedException
    End Function

    ' <summary>
    ' Gets the total number of users asychronously.
    ' </summary>
    ' <returns>The number of users in the database.</returns>
    Public Function GetAllUsersCountAsync() As Task(Of Integer) Implements Interfaces.IControlCenterDAL.GetAllUsersCountAsync
        Throw New NotImplementedException
    End Function

    ' <summary>
    ' Gets all scripts which belong to the given script folder ID.
    ' </summary>
    ' <paramname="scriptFolderId">The ID of the script folder by which to filter.</param>
    ' <returns>A collection of all scripts in the given script folder.</returns>
    Public Function GetAllScriptsByFolderIdAsync(scriptFolderId As Integer) As Task(Of IEnumerable(Of Script)) Implements Interfaces.IControlCenterDAL.GetAllScriptsByFolderIdAsync
        Throw New NotImplementedException()
    End Function

    ' <summary>
    ' Gets the script folder hierarchy asynchronously.
    ' </summary>
    ' <paramname="cancellationToken">The cancellation token.</param>
    ' <returns>A task representing the asynchronous operation, whose result value is
    ' a collection containing the script folder hierarchy.</returns>

    Public Function GetScriptFolderHierarchyAsync(cancellationToken As System.Threading.CancellationToken) As Task(Of IEnumerable(Of ScriptFolder)) Implements Interfaces.IControlCenterDAL.GetScriptFolderHierarchyAsync
        Throw New NotImplementedException()
    End Function

    ' <summary>
    ' Updates a script using the specified user identifier and patch operations asynchronously.
    ' </summary>
    ' <paramname="id">The identifier of the script to updata.</param>
    ' <paramname="patchOperations">The collection of patch operations to apply.</param>
    ' <returns>A Task representing the asynchronous operation, whose result
    ' value is the updated script.</returns>
    Public Function PatchScriptAsync(id As String, patchOperations As IEnumerable(Of RepositoryPatchOperation)) _
    As Task(Of Script) Implements Interfaces.IControlCenterDAL.PatchScriptAsync
        Throw New NotImplementedException()
    End Function

    ' <summary>
    ' Updates a user using the specified user identifier and patch operations asynchronously.
    ' </summary>
    ' <paramname="id">The identifier of the user to updata.</param>
    ' <paramname="patchOperations">The collection of patch operations to apply.</param>
    ' <returns>A Task representing the asynchronous operation, whose result
    ' value is the updated user.</returns>
    Public Function PatchUserAsync(id As String, patchOperations As IEnumerable(Of RepositoryPatchOperation)) As Task(Of User) Implements Interfaces.IControlCenterDAL.PatchUserAsync
        Throw New NotImplementedException()
    End Function

    ' <summary>
    ' Gets the dataview folders asynchronously.
    ' </summary>
    ' <returns>A task representing the asynchronous operation, whose result value is a collection containing the dataview folders.</returns>
    Public Function GetAllDataviewFoldersAsync() As System.Threading.Tasks.Task(Of System.Collections.Generic.IEnumerable(Of EvvaLin.Models.DataViewFolder)) Implements Interfaces.IControlCenterDAL.GetAllDataviewFoldersAsync
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets the the searches for a particular folder 
    ''' </summary>
    Public Function GetSearchCountForFolder(folderId As Integer) As Integer Implements IControlCenterDAL.GetSearchCountForFolder
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets the the searches for a particular folder 
    ''' </summary>
    Public Function GetSearchCountForFolderAsync(folderId As Integer) As Task(Of Integer) Implements IControlCenterDAL.GetSearchCountForFolderAsync
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets all searches
    ''' </summary>
    Public Function GetAllSearches() As IEnumerable(Of Search) Implements IControlCenterDAL.GetAllSearches
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets all searches
    ''' </summary>
    Public Function GetAllSearchesAsync() As Task(Of IEnumerable(Of Search)) Implements IControlCenterDAL.GetAllSearchesAsync
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Updates a search
    ''' </summary>
    Public Function UpdateSearchAsync(model As Search) _
    As Task(Of Search) Implements Interfaces.IControlCenterDAL.UpdateSearchAsync
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets all searches count
    ''' </summary>
    Public Function GetAllSearchesCount() As Integer Implements IControlCenterDAL.GetAllSearchesCount
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets all searches count
    ''' </summary>
    Public Function GetAllSearchesCountAsync() As Task(Of Integer) Implements IControlCenterDAL.GetAllSearchesCountAsync
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets all dataviews asynchronously.
    ''' </summary>
    ''' <returns>A task representing the asynchronous operation, whose result value is a collection containing dataviews.</returns>
    Public Function GetAllDataviewsAsync(Optional dataviewFolderId As Integer = 0) As System.Threading.Tasks.Task(Of System.Collections.Generic.IEnumerable(Of EvvaLin.Models.DataView)) Implements Interfaces.IControlCenterDAL.GetAllDataviewsAsync
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets a specific search
    ''' </summary>
    Public Function GetSearch(folderId As Integer) As Search Implements IControlCenterDAL.GetSearch
        Throw New NotImplementedException()
    End Function


    ''' <summary>
    ''' Gets searches for folders.
    ''' </summary>
    Public Function GetSearches(folderIds As IEnumerable(Of Integer)) As IEnumerable(Of Search) Implements IControlCenterDAL.GetSearches
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets searches for a folder
    ''' </summary>
    Public Function GetSearchesForFolder(folderId As Integer) As IEnumerable(Of Search) Implements IControlCenterDAL.GetSearchesForFolder
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets a specific search
    ''' </summary>
    Public Function GetSearchAsync(folderId As Integer) As Task(Of Search) Implements IControlCenterDAL.GetSearchAsync
        Throw New NotImplementedException()
    End Function


    ''' <summary>
    ''' Gets searches for folders.
    ''' </summary>
    Public Function GetSearchesAsync(folderIds As IEnumerable(Of Integer)) As Task(Of IEnumerable(Of Search)) Implements IControlCenterDAL.GetSearchesAsync
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Creates a new search.
    ''' </summary>
    Public Function CreateSearchAsync(model As Search) As Task(Of Search) Implements IControlCenterDAL.CreateSearchAsync
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Deletes a search.
    ''' </summary>
    Public Function DeleteSearchAsync(id As Integer) As Task(Of Boolean) Implements IControlCenterDAL.DeleteSearchAsync
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets the searches for a particular folder 
    ''' </summary>
    Public Function GetSearchesForFolderAsync(folderId As Integer) As Task(Of IEnumerable(Of Search)) Implements IControlCenterDAL.GetSearchesForFolderAsync
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Delete a DataView.
    ''' </summary>
    ''' <paramname="dataView"></param>
    Public Function DeleteDataviewAsync(dataView As DataView) As Task(Of Boolean) Implements IControlCenterDAL.DeleteDataviewAsync
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Retrieve the cached list of locations.
    ''' </summary>
    ''' <returns>The cached collection of locations.</returns>
    Public Function GetAllLocationsCache() As IEnumerable(Of Location) Implements IControlCenterDAL.GetAllLocationsCache
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets all user folders in the database.
    ''' </summary>
    ''' <returns>A list of user folders.</returns>
    Public Function GetAllUserFoldersCache() As IEnumerable(Of UserFolder) Implements IControlCenterDAL.GetAllUserFoldersCache
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets all the users in the given folder.
    ''' </summary>
    ''' <paramname="folderId">
    ''' The ID of the folder to be searched.
    ''' </param>
    ''' <returns>
    ''' A list of users in the given folder.
    ''' </returns>
    Public Function GetUsersForFolder(folderId As Integer) As IEnumerable(Of User) Implements IControlCenterDAL.GetUsersForFolder
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets the total number of all users residing in the given folder.
    ''' </summary>
    ''' <paramname="folderId">
    ''' The ID of the folder to be checked.
    ''' </param>
    ''' <returns>
    ''' The integer value representing the total number of all users found.
    ''' </returns>
    Public Function GetUserCountForFolder(folderId As Integer) As Integer Implements IControlCenterDAL.GetUserCountForFolder
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets all users in the given folder.
    ''' </summary>
    ''' <paramname="folderId">
    ''' The ID of the folder.
    ''' </param>
    ''' <returns>
    ''' A Task (UserList).
    ''' </returns>
    Public Function GetUsersForFolderAsync(folderId As Integer) As Task(Of IEnumerable(Of User)) Implements Interfaces.IControlCenterDAL.GetUsersForFolderAsync
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets the total number of all users residing in the given folder asynchronously.
    ''' </summary>
    ''' <paramname="folderId">
    ''' The folder ID to be checked.
    ''' </param>
    ''' <returns>
    ''' A Task (of Integer) representing the total number of all users found.
    ''' </returns>
    Public Function GetUserCountForFolderAsync(folderId As Integer) As Task(Of Integer) Implements Interfaces.IControlCenterDAL.GetUserCountForFolderAsync
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Gets the script folder tree.
    ''' </summary>
    ''' <returns>
    ''' Collection of all script folders.
    ''' </returns>
    Public Function GetAllScriptFolders() As IEnumerable(Of ScriptFolder) Implements IControlCenterDAL.GetAllScriptFolders

        Throw New NotImplementedException

    End Function

    ''' <summary>
    '''   Gets the total amount of script folders.
    ''' </summary>
    ''' <returns>
    '''   A integer which represents the total amount of script folders.
    ''' </returns>
    Public Function GetAllScriptFoldersCount() As Integer Implements IControlCenterDAL.GetAllScriptFoldersCount

        Throw New NotImplementedException

    End Function

    ''' <summary>
    '''   Gets all scripts.
    ''' </summary>
    ''' <returns>
    '''   Collection of all scripts.
    ''' </returns>
    Public Function GetAllScripts() As IEnumerable(Of Script) Implements IControlCenterDAL.GetAllScripts

        Throw New NotImplementedException

    End Function

    ''' <summary>
    ''' Gets the total amount of scripts.
    ''' </summary>
    ''' <returns>
    ''' A integer which represents the total amount of scripts.
    ''' </returns>
    Public Function GetAllScriptsCount() As Integer Implements IControlCenterDAL.GetAllScriptsCount

        Throw New NotImplementedException

    End Function

    ''' <summary>
    ''' Gets the dataview folder tree.
    ''' </summary>
    ''' <returns>
    ''' Collection of all dataview folders.
    ''' </returns>
    Public Function GetAllDataviewFolders() As IEnumerable(Of DataViewFolder) Implements IControlCenterDAL.GetAllDataviewFolders

        Throw New NotImplementedException

    End Function

    ''' <summary>
    '''   Gets the total amount of dataview folders.
    ''' </summary>
    ''' <returns>
    '''  An  integer which represents the total amount of dataview folders.
    ''' </returns>
    Public Function GetAllDataviewFoldersCount() As Integer Implements IControlCenterDAL.GetAllDataviewFoldersCount

        Throw New NotImplementedException

    End Function

    ''' <summary>
    '''   Gets all dataviews.
    ''' </summary>
    ''' <returns>
    '''   Collection of all dataviews.
    ''' </returns>
    Public Function GetAllDataviews() As IEnumerable(Of DataView) Implements IControlCenterDAL.GetAllDataviews

        Throw New NotImplementedException

    End Function

    ''' <summary>
    '''   Gets the total amount of dataviews.
    ''' </summary>
    ''' <returns>
    '''   A integer which represents the total amount of dataviews.
    ''' </returns>
    Public Function GetAllDataviewsCount() As Integer Implements IControlCenterDAL.GetAllDataviewsCount

        Throw New NotImplementedException

    End Function

    ''' <summary>
    '''   Returns a collection of All SearchFolders from the database.
    ''' </summary>
    ''' <returns>Collection of SearchFolders</returns>
    Public Function GetAllSearchFoldersCache() As IEnumerable(Of SearchFolder) Implements IControlCenterDAL.GetAllSearchFoldersCache

        Throw New NotImplementedException

    End Function

    ''' <summary>
    '''   Returns a collection of All ScriptFolders from the database.
    ''' </summary>
    ''' <returns>Collection of ScriptFolders</returns>
    Public Function GetAllScriptFoldersCache() As IEnumerable(Of ScriptFolder) Implements IControlCenterDAL.GetAllScriptFoldersCache

        Throw New NotImplementedException

    End Function

    ''' <summary>
    '''   Returns a collection of All DataViewFolders from the database.
    ''' </summary>
    ''' <returns>Collection of DataViewFolders</returns>
    Public Function GetAllDataviewFoldersCache() As IEnumerable(Of DataViewFolder) Implements IControlCenterDAL.GetAllDataviewFoldersCache

        Throw New NotImplementedException

    End Function

    ''' <summary>
    ''' Gets all the groups.
    ''' </summary>
    ''' <returns>An IEnumerable(Group) containing all the returned groups.</returns>
    Public Function GetAllGroups() As IEnumerable(Of Group) Implements IControlCenterDAL.GetAllGroups

        Throw New NotImplementedException

    End Function

    ''' <summary>
    ''' Gets all the groups.
    ''' </summary>
    Public Function GetAllGroupsAsync() As Task(Of IEnumerable(Of Group)) Implements IControlCenterDAL.GetAllGroupsAsync

        Throw New NotImplementedException

    End Function

    ''' <summary>
    ''' Gets the cached list of groups.
    ''' </summary>
    ''' <returns>The collection of groups.</returns>
    Public Function GetAllGroupsCache() As IEnumerable(Of Group) Implements IControlCenterDAL.GetAllGroupsCache

        Throw New NotImplementedException

    End Function

    ''' <summary>
    ''' Gets all scripts asynchronously.
    ''' </summary>
    ''' <returns>A task representing the asynchronous operation, whose result value is a collection containing the scripts.</returns>
    Public Function GetAllScriptsAsync() As System.Threading.Tasks.Task(Of System.Collections.Generic.IEnumerable(Of EvvaLin.Models.Script)) Implements Interfaces.IControlCenterDAL.GetAllScriptsAsync

        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Get all the DataViews.
    ''' </summary>
    Public Function GetAllDataviewsCache(Optional dataviewFolderId As Integer = 0) As IEnumerable(Of DataView) Implements Interfaces.IControlCenterDAL.GetAllDataviewsCache

        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Return a collection of All Scripts within a given folder from the database.
    ''' </summary>
    Public Function GetAllScriptsCache() As IEnumerable(Of Script) Implements Interfaces.IControlCenterDAL.GetAllScriptsCache

        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Gets the computers for the specified identifiers.
    ''' </summary>
    ''' <returns>A collection containing the computers.</returns>
    Public Function GetComputersByIds(ids As IEnumerable(Of String)) As IEnumerable(Of Computer) Implements Interfaces.IControlCenterDAL.GetComputersByIds
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Gets the computers for the specified identifiers asynchronously.
    ''' </summary>
    ''' <returns>A task representing the asynchronous operation, whose result value is a collection containing the computers.</returns>
    Public Function GetComputersByIdsAsync(ids As IEnumerable(Of String)) As System.Threading.Tasks.Task(Of System.Collections.Generic.IEnumerable(Of EvvaLin.Models.Computer)) Implements Interfaces.IControlCenterDAL.GetComputersByIdsAsync
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Deletes a script.
    ''' </summary>
    ''' <paramname="scriptId">The ID of the script to delete.</param>
    Public Sub DeleteScript(scriptId As String) Implements Interfaces.IControlCenterDAL.DeleteScript
        Throw New NotImplementedException("DeleteScript(scriptId As String)")
    End Sub

    ''' <summary>
    ''' Deletes a script.
    ''' </summary>
    ''' <paramname="scriptId">The ID of the script to delete.</param>
    Public Function DeleteScriptAsync(scriptId As String) As Task Implements Interfaces.IControlCenterDAL.DeleteScriptAsync
        Throw New NotImplementedException("DeleteScript(scriptId As String)")
    End Function

    ''' <summary>
    ''' Gets all users for the specified identifiers asynchronously.
    ''' </summary>
    ''' <paramname="ids">The identifiers of the users to return.</param>
    ''' <returns>A task representing the asynchronous operation, whose result
    ''' value is the collection of users.</returns>
    Public Function GetAllUsersByIdsAsync(ids As IEnumerable(Of String)) As Task(Of IEnumerable(Of User)) Implements Interfaces.IControlCenterDAL.GetAllUsersByIdsAsync
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Creates a group-computer link asynchronously.
    ''' </summary>
    ''' <paramname="groupId">The identifier of the group to link.</param>
    ''' <paramname="computerId">The identifier of the computer to link.</param>
    ''' <returns>A task representing the asynchronous operation, whose result value is the added link.</returns>
    Public Function CreateGroupComputerAsync(groupId As String, computerId As String) As Task(Of GroupComputer) Implements Interfaces.IControlCenterDAL.CreateGroupComputerAsync
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Creates a group-contact link asynchronously.
    ''' </summary>
    ''' <paramname="groupId">The identifier of the group to link.</param>
    ''' <paramname="contactId">The identifier of the contact to link.</param>
    ''' <returns>A task representing the asynchronous operation, whose result value is the added link.</returns>
    Public Function CreateGroupContactAsync(groupId As String, contactId As String) As Task(Of GroupContact) Implements Interfaces.IControlCenterDAL.CreateGroupContactAsync
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Creates a group-network device link asynchronously.
    ''' </summary>
    ''' <paramname="groupId">The identifier of the group to link.</param>
    ''' <paramname="deviceId">The identifier of the network device to link.</param>
    ''' <returns>A task representing the asynchronous operation, whose result value is the added link.</returns>
    Public Function CreateGroupNetworkDeviceAsync(groupId As String, deviceId As String) As Task(Of GroupNetworkDevice) Implements Interfaces.IControlCenterDAL.CreateGroupNetworkDeviceAsync
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Deletes a group-computer link asynchronously.
    ''' </summary>
    ''' <paramname="groupId">The identifier of the group to unlink.</param>
    ''' <paramname="computerId">The identifier of the computer to unlink.</param>
    ''' <returns>A task representing the asynchronous operation, whose result value is
    ''' <c>True</c> if the delete operation succeedee; otherwise, <c>False</c>.</returns>
    Public Function DeleteGroupComputerAsync(groupId As String, computerId As String) As Task(Of Boolean) Implements Interfaces.IControlCenterDAL.DeleteGroupComputerAsync
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Deletes a group-contact link asynchronously.
    ''' </summary>
    ''' <paramname="groupId">The identifier of the group to unlink.</param>
    ''' <paramname="contactId">The identifier of the contact to unlink.</param>
    ''' <returns>A task representing the asynchronous operation, whose result value is
    ''' <c>True</c> if the delete operation succeedee; otherwise, <c>False</c>.</returns>
    Public Function DeleteGroupContactAsync(groupId As String, contactId As String) As Task(Of Boolean) Implements Interfaces.IControlCenterDAL.DeleteGroupContactAsync
        Throw New NotImplementedException
    End Function

    ''' <summary>
    ''' Deletes a group-network device link asynchronously.
    ''' </summary>
    ''' <paramname="groupId">The identifier of the group to unlink.</param>
    ''' <paramname="deviceId">The identifier of the network device to unlink.</param>
    ''' <returns>A task representing the asynchronous operation, whose result value is
    ''' <c>True</c> if the delete operation succeedee; otherwise, <c>False</c>.</returns>
    Public Function DeleteGroupNetworkDeviceAsync(groupId As String, deviceId As String) As Task(Of Boolean) Implements Interfaces.IControlCenterDAL.DeleteGroupNetworkDeviceAsync
        Throw New NotImplementedException
    End Function

    Public Function GetAllFeatureFlagsAsync() As System.Threading.Tasks.Task(Of System.Collections.Generic.IEnumerable(Of EvvaLin.Models.FeatureFlag)) Implements Interfaces.IControlCenterDAL.GetAllFeatureFlagsAsync
        Throw New NotImplementedException()
    End Function

    Public Function GetUserClassClaimsListing(userClassId As Integer) As UserClassClaimsListing Implements IControlCenterDAL.GetUserClassClaimsListing
        Throw New NotImplementedException()
    End Function

    Public Function GetUserClassClaimsListingAsync(userClassId As Integer) As Task(Of UserClassClaimsListing) Implements IControlCenterDAL.GetUserClassClaimsListingAsync
        Throw New NotImplementedException()
    End Function

    Public Function UpdateUserClassClaimsListing(entities As IEnumerable(Of UserClassWebExtension), userClassId As Integer) As UserClassClaimsListing Implements IControlCenterDAL.UpdateUserClassClaimsListing
        Throw New NotImplementedException()
    End Function

    Public Function UpdateUserClassClaimsListingAsync(entities As IEnumerable(Of UserClassWebExtension), userClassId As Integer) As Task(Of UserClassClaimsListing) Implements IControlCenterDAL.UpdateUserClassClaimsListingAsync
        Throw New NotImplementedException()
    End Function

    '' <summary>
    '' Gets the favorites listing for the given User's Id asynchronously.
    '' </summary>
    Public Async Function GetUserFavoritesAsync(userId As Integer) As _
    Task(Of List(Of FavoriteCategoryItem)) _
    Implements IControlCenterDAL.GetUserFavoritesAsync
        Dim result As New List(Of FavoriteCategoryItem)
        ' userId is an Integer, so only digits are placed in the query. Sorting on Order ascending
        ' returns favourites in the sequence SaveUserFavoritesAsync numbered them.
        Dim query As String = $"SELECT `ItemGuid`, `AdditionalIdentifier` FROM `FavoriteCategoryItems` WHERE `UserId` = {userId} ORDER BY `Order` ASC;"

        ' The DataSet is disposed when the block ends, so the rows must be copied into the result
        ' list inside the block.
        Using data As DataSet = Await _dataBaseConnection.ExecuteDataTableAsync(query, False)
            ' An empty or missing result gives an empty list, never Nothing, so callers can
            ' enumerate the result without checking it.
            If ControlCenterDAL.IsDataSetEmpty(data) = False Then
                For Each row As DataRow In data.Tables(0).Rows
                    ' New Guid throws FormatException when ItemGuid is not a valid GUID string,
                    ' and that exception reaches the caller because this method has no handler. A
                    ' NULL AdditionalIdentifier is returned as an empty string, which matches what
                    ' SaveUserFavoritesAsync writes for Nothing.
                    result.Add(New FavoriteCategoryItem(New Guid(row("ItemGuid").ToString()), row("AdditionalIdentifier").ToString()))
                Next
            End If
        End Using

        ' The returned list is newly built on each call, so changing it does not affect the stored
        ' favourites until it is passed to SaveUserFavoritesAsync.
        Return result
    End Function

    '' <summary>
    '' Saves the given User's Id and favorites listing asynchronously to the database as an update or insert.
    '' </summary>
    Public Async Sub SaveUserFavoritesAsync(userId As Integer, favorites As List(Of FavoriteCategoryItem)) _
    Implements IControlCenterDAL.SaveUserFavoritesAsync
        'clear existing favorites
        Dim keyDel As String = ""
        ' The user's rows are removed first, so rows from an earlier save that are no longer in
        ' the list do not remain after the insert.
        keyDel = $"DELETE FROM `FavoriteCategoryItems` WHERE `UserId` = {userId};"
        Await _dataBaseConnection.ExecuteAsync(keyDel, False)
        ' The existing rows are deleted before this check, so passing Nothing or an empty list
        ' clears every favourite for the user and adds none. Because this is an Async Sub, callers
        ' cannot await it, and they never see when the rows are replaced or whether that failed.
        If favorites Is Nothing OrElse favorites.Count < 1 Then Return

        'save new favorites
        Dim favoritesSb As New StringBuilder
        ' Order values start at 1 and follow the list order, so three favourites are stored with
        ' Order 1, 2 and 3. GetUserFavoritesAsync sorts on Order ascending, so it returns them in
        ' the order they were saved.
        Dim loopCount As Integer = 1

        For Each fav As FavoriteCategoryItem In favorites
            ' In MySQL string literals a backslash is an escape character by default, so
            ' backslashes are doubled to keep them literal, and single quotes are doubled to stay
            ' inside the quoted value. Nothing becomes an empty string. For example, a\b'c is
            ' written as a\\b''c.
            Dim additionalIdentifier As String = If(fav.AdditionalIdentifier, "").Replace("\", "\\").Replace("'", "''")
            ' Each tuple follows the column order given in the REPLACE statement: UserId,
            ' ItemGuid, AdditionalIdentifier, Order. The "D" format writes the GUID as 32 hex
            ' digits in hyphen-separated groups, in the form xxxxxxxx-xxxx-xxxx-xxxx-xxxxxxxxxxxx.
            ' The user id and counter are integers, so they are written unquoted.
            favoritesSb.Append($"({userId},'{fav.Guid.ToString("D")}','{additionalIdentifier}',{loopCount}),")
            loopCount += 1
        Next

        ' This removes the comma after the last tuple. The list has at least one item here because
        ' of the early return, so the length is never reduced below zero. For example,
        ' "(5,'…','',1),(5,'…','',2)," becomes "(5,'…','',1),(5,'…','',2)".
        favoritesSb.Length -= 1
        ' All favourites are written in one statement, so there is a single round trip to the
        ' database whatever the number of items.
        Dim keyUpdate As String = String.Format("REPLACE INTO `FavoriteCategoryItems` (`UserId`,`ItemGuid`,`AdditionalIdentifier`,`Order`) VALUES{0};", favoritesSb.ToString)
        ' This statement runs only after the awaited delete above has finished, so the delete
        ' cannot remove the newly written rows. With REPLACE, a row that collides with an existing
        ' primary or unique key replaces that row instead of failing.
        _db.Execute(keyUpdate, False)
    End Sub

    '' <summary>
    '' Returns all HUDs as a collection of Heads Up Displays process descriptors.
    '' </summary>
    Public Async Function GetHeadsUpDisplaysAsync() As _
    Task(Of List(Of HeadsUpDisplay)) _
    Implements IControlCenterDAL.GetHeadsUpDisplaysAsync
        ' The result list is created before the Try block, so it is still returned when the query
        ' or the row reading fails.
        Dim result As New List(Of HeadsUpDisplay)

        Try
            Dim query As String = ""
            ' Users with ManageSystemTools get every HUD, including disabled ones, and this query
            ' has no ORDER BY. All other users get only enabled HUDs, sorted by Name.
            If modMain.g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.ManageSystemTools) = True Then
                query = "SELECT `HudID`, `Name` FROM `HudMain`;"
            ElseIf modMain.g_Permissions.User.UserClasses.Count > 1 Then
                ' Each user class is turned into its own FIND_IN_SET test against the
                ' comma-separated ReadPermission, and the tests are joined with OR. If the classes
                ' render as "3,7", the condition becomes FIND_IN_SET('3',ReadPermission) OR
                ' FIND_IN_SET('7',ReadPermission). A ReadPermission that is empty or exactly ","
                ' makes the HUD readable by any class. LIKE without wildcards here matches only
                ' that exact text.
                query = "Select HudID,Name From hudmain Where Enabled=1 and (" &
                        "FIND_IN_SET('" & EvvaLinCommon.SqlHelper.IntegerListToCSV(modMain.g_Permissions.User.UserClasses).Replace(",", "',ReadPermission) OR FIND_IN_SET('") & "',ReadPermission) or ReadPermission like '' OR ReadPermission Like ',') " &
                        "Order by Name"
            Else
                ' This branch handles a user with zero or one class, using a single FIND_IN_SET
                ' test. It applies the same Enabled filter, the same open-permission cases and the
                ' same Name ordering as the multi-class query.
                query = "Select HudID,Name From hudmain Where Enabled=1 and (FIND_IN_SET('" & EvvaLinCommon.SqlHelper.IntegerListToCSV(modMain.g_Permissions.User.UserClasses) & "',ReadPermission) or ReadPermission like '' OR ReadPermission LIKE ',') Order by Name"
            End If

            ' GetHeadsUpDisplaysAsync runs whichever of the three queries was chosen above. An
            ' empty result set returns an empty list.
            Using data As DataSet = Await _dataBaseConnection.ExecuteDataTableAsync(query, False)
                If ControlCenterDAL.IsDataSetEmpty(data) = False Then
                    For Each row As DataRow In data.Tables(0).Rows
                        ' Convert.ToInt32 throws on a DBNull or non-numeric HudID. Such a throw is
                        ' caught below, and the rows read so far are returned.
                        Dim record As New HeadsUpDisplay(Convert.ToInt32(row("HudID")), row("Name").ToString())
                        result.Add(record)
                    Next
                End If
            End Using
        Catch ex As Exception
            ' Every failure ends up here, so the caller receives an empty or partial list and
            ' cannot tell an error from having no HUDs. Rows added before the failure are kept in
            ' the result.
            modMain.g_Logger.LogEvent("Error performing GetHeadsUpDisplaysAsync in ControlCenterDAL: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

        ' A permitted user always gets a non-null list, even when the query fails.
        Return result
    End Function

    '' <summary>
    '' Deletes a Heads Up Display from the database by id asynchronously.
    '' </summary>
    Public Async Sub DeleteHeadsUpDisplayAsync(id As Integer) _
    Implements IControlCenterDAL.DeleteHeadsUpDisplayAsync
        ' The two deletes are started together and are not ordered relative to each other. The
        ' method finishes only when both have completed. Because this is an Async Sub, callers
        ' cannot await it and do not see failures. The id is an Integer, so only digits are added
        ' to the statements.
        Await Task.WhenAll(_dataBaseConnection.ExecuteAsync("Delete From HUDMain Where HUDID=" & id, False),
                           _dataBaseConnection.ExecuteAsync("Delete From HUDUser Where HUDID=" & id, False))
    End Sub

#End Region ' Public Methods

End Class
