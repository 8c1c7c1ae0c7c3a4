' Builds the right-click menu for a user folder, either from a UserFolder model or from a bare
' integer folder id. Both entry points call five category builders in the same order (create,
' secondary, transfer, settings, object commands), add a separator after each non-empty category
' except the last one built, and trim a trailing separator. The id overloads wrap the id in a new
' UserFolder wherever an item or plugin lookup needs a model. Create User is offered for any id
' when the user holds both CreateUsers and CreateComputers; the other categories need a real
' folder id, and delete also requires CreateUsers and DeleteUsers.
Imports EvvaLin.Interfaces.Localization
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports MireVia.ContextMenuService.Interfaces
Imports MireVia.Localization
Imports EvvaLin.Models
Imports MireVia.Commands
Namespace ContextMenuService.Services
Public Class UserFolderContextMenuService
    Implements IContextMenuService
    ''' <summary>
    ''' Localization singleton captured per instance and read through the LocalizationService
    ''' property for every caption.
    ''' </summary>
    Private _localizationService As ILocalizationService = Global.MireVia.Localization.LocalizationService.Instance


    ''' <summary>
    ''' Gets the localization service used for menu captions.
    ''' </summary>
    ''' <value>Localization Service.</value>
    Private ReadOnly Property LocalizationService() As ILocalizationService
        Get
            Return Me._localizationService
        End Get
    End Property

    ''' <summary>
    ''' Retrieves a collection of Context Menu Items
    ''' </summary>
    ''' <returns>List of context menu items.</returns>
    Public Overloads Function BuildContextMenuItems(model As Object) As List(Of IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
        Dim Result = New List(Of IContextMenuItem)
        ' Non-UserFolder input, including Nothing, returns the empty list, which also ensures the
        ' DirectCast calls and the Id read in the Catch block succeed.
        If TypeOf model IsNot UserFolder Then Return Result
        ' A failing builder, for example Convert.ToInt32 throwing on a non-numeric Id, is caught
        ' and logged with the folder's Id; items added before the failure are returned.
        Try

            Dim _primary = BuildPrimaryContextMenuCategory(DirectCast(model, UserFolder))
            Result.AddRange(_primary)
            If _primary.Count > 0 Then Result.Add(New ContextMenuSeparator())

            Dim _secondary = BuildSecondaryContextMenuCategory(DirectCast(model, UserFolder))
            Result.AddRange(_secondary)
            If _secondary.Count > 0 Then Result.Add(New ContextMenuSeparator())

            Dim _transfer = BuildTransferCommandsContexttMenuCategory(DirectCast(model, UserFolder))
            Result.AddRange(_transfer)
            If _transfer.Count > 0 Then Result.Add(New ContextMenuSeparator())

            Dim _settings = BuildObjectSettingsContextMenuCategory(DirectCast(model, UserFolder))
            Result.AddRange(_settings)
            If _settings.Count > 0 Then Result.Add(New ContextMenuSeparator())

            ' Object commands come last and get no separator of their own, so the check below only
            ' removes a separator left by an earlier category when this one is empty.
            Dim _commands = BuildObjectCommandsContextMenuCategory(DirectCast(model, UserFolder))
            Result.AddRange(_commands)
            ' Example: folder 5, both create rights, plugin items only in settings and no delete
            ' rights gives [Create User, Sep, S1, Sep], trimmed to [Create User, Sep, S1].
            If Result.Count > 0 AndAlso TypeOf Result.Last() Is ContextMenuSeparator Then
                Result.RemoveAt(Result.IndexOf(Result.Last()))
            End If

        Catch ex As System.Exception
            g_Logger.LogEvent(($"Error building User Folder Context Menu for FolderId {DirectCast(model, UserFolder).Id}: {ex.Message}"), EventLogEntryType.Error, 1, False)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Retrieves a collection of Context Menu Items
    ''' </summary>
    ''' <returns>List of context menu items.</returns>
    Public Overloads Function BuildContextMenuItems(Optional ByVal id As Integer = 0) As List(Of IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
        ' Used when only the folder id is known. Trace for the default id 0 with both create
        ' rights: primary gives [Create User, Sep], every later builder returns empty because 0 is
        ' below 1, and the trailing separator is removed, leaving [Create User].
        Dim Result = New List(Of IContextMenuItem)

        Try
            Dim _primary = BuildPrimaryContextMenuCategory(id)
            Result.AddRange(_primary)
            If _primary.Count > 0 Then Result.Add(New ContextMenuSeparator())

            Dim _secondary = BuildSecondaryContextMenuCategory(id)
            Result.AddRange(_secondary)
            If _secondary.Count > 0 Then Result.Add(New ContextMenuSeparator())

            Dim _transfer = BuildTransferCommandsContexttMenuCategory(id)
            Result.AddRange(_transfer)
            If _transfer.Count > 0 Then Result.Add(New ContextMenuSeparator())

            Dim _settings = BuildObjectSettingsContextMenuCategory(id)
            Result.AddRange(_settings)
            If _settings.Count > 0 Then Result.Add(New ContextMenuSeparator())

            Dim _commands = BuildObjectCommandsContextMenuCategory(id)
            Result.AddRange(_commands)
            If Result.Count > 0 AndAlso TypeOf Result.Last() Is ContextMenuSeparator Then
                Result.RemoveAt(Result.IndexOf(Result.Last()))
            End If
        Catch ex As System.Exception
            g_Logger.LogEvent(($"Error building User Folder Context Menu for FolderId {id}: {ex.Message}"), EventLogEntryType.Error, 1, False)
        End Try
        Return Result
    End Function

    ''' <summary>
    ''' Retrieves a collection of Create type commands
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns></returns>
    Private Function BuildPrimaryContextMenuCategory(ByVal id As Integer) As List(Of IContextMenuItem)
        Dim Result = New List(Of IContextMenuItem)()

        If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CreateUsers) AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CreateComputers) Then
            ' The create item is not gated on the id, so it also appears for 0 or negative ids;
            ' its argument is a fresh UserFolder carrying the id as a string.
            Result.Add(New ContextMenuItem(LocalizationService.GetString("frmMain", "CreateUser", True), CommandHelpers.GetPermissionCommand(Constants.UserCreateCommandGuid), New UserFolder() With {.Id = id.ToString()}))
        End If
        If id = -99 Then
            Return Result
            'Possible placeholder for future dev. All users use create right now. Service/offline assets are not handled here.
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Retrieves a collection of more general folder commands.
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns>General folder level commands provided by plugins.</returns>
    Private Function BuildSecondaryContextMenuCategory(ByVal id As Integer) As List(Of IContextMenuItem)
        Dim Result As New List(Of IContextMenuItem)
        ' Ids below 1 skip the plugin lookup; the transfer, settings and object command builders
        ' of this overload use the same cut-off.
        If id < 1 Then Return Result
        ' Plugins take a model, so one is built here with only its Id set from the integer.
        Dim _model = New UserFolder() With {.Id = id.ToString()}
        Dim _clientMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.UserFolder, Constants.ClientContextMenuSecondaryCategory, _model)

        If (_clientMenuItems IsNot Nothing) AndAlso (_clientMenuItems.Count > 0) Then
            Result.AddRange(_clientMenuItems)
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Collects a list of command items meant to transfer objects from one area to another.
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns>Context Menu Items for transfer commands.</returns>
    Private Function BuildTransferCommandsContexttMenuCategory(ByVal id As Integer) As List(Of IContextMenuItem)
        Dim Result = New List(Of IContextMenuItem)()

        If id < 1 Then Return Result
        Dim _model = New UserFolder() With {.Id = id.ToString()}
        ' Transfer items come only from the plugin cache for the UserFolder type; none are built
        ' in.
        Dim _clientMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.UserFolder, Constants.ClientContextMenuTransferCommandCategory, _model)

        If (_clientMenuItems IsNot Nothing) AndAlso (_clientMenuItems.Count > 0) Then
            Result.AddRange(_clientMenuItems)
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Collects the Settings type commands that can cause change to the object.
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns>Context Menu Items of Settings type commands.</returns>
    Private Function BuildObjectSettingsContextMenuCategory(ByVal id As Integer) As List(Of IContextMenuItem)
        Dim Result = New List(Of IContextMenuItem)()

        If id < 1 Then Return Result
        Dim _model = New UserFolder() With {.Id = id.ToString()}
        Dim _clientMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.UserFolder, Constants.ClientContextMenuObjectSettingsCategory, _model)

        If (_clientMenuItems IsNot Nothing) AndAlso (_clientMenuItems.Count > 0) Then
            Result.AddRange(_clientMenuItems)
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Collects object handling commands, like delete.
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns>Context Menu Items for object handling commands - like delete.</returns>
    Private Function BuildObjectCommandsContextMenuCategory(ByVal id As Integer) As List(Of IContextMenuItem)
        Dim Result = New List(Of IContextMenuItem)()

        If id < 1 Then Return Result
        ' Delete needs both CreateUsers and DeleteUsers; DeleteUsers alone is not enough.
        If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CreateUsers) AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.DeleteUsers) Then
            Result.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Delete", True), CommandHelpers.GetPermissionCommand(Constants.UserFolderDeleteCommandGuid), New UserFolder() With {.Id = id.ToString()}))
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Collects the Create type commands for User Folders.
    ''' </summary>
    ''' <param name="model"></param>
    ''' <returns></returns>
    Private Function BuildPrimaryContextMenuCategory(model As UserFolder) As List(Of IContextMenuItem)
        Dim Result = New List(Of IContextMenuItem)()

        If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CreateUsers) AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CreateComputers) Then
            ' Same permission pair as the id overload, but the item's argument is the caller's own
            ' model instance rather than a new one.
            Result.Add(New ContextMenuItem(LocalizationService.GetString("frmMain", "CreateUser", True), CommandHelpers.GetPermissionCommand(Constants.UserCreateCommandGuid), model))
        End If
        ' Conversion happens after the create item is added, but if it throws, this builder never
        ' returns its list, so the caller's Try ends with no items at all.
        Dim iFolderID = Convert.ToInt32(model.Id)
        If iFolderID = -99 Then

            Return Result
            'Possible placeholder for future dev. All users use create right now. Service/offline assets are not handled here.
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Collects other plugin or internally provided Secondary Commands.
    ''' </summary>
    ''' <param name="model"></param>
    ''' <returns></returns>
    Private Function BuildSecondaryContextMenuCategory(model As UserFolder) As List(Of IContextMenuItem)
        Dim Result = New List(Of IContextMenuItem)()

        Dim id = Convert.ToInt32(model.Id)

        ' Only an Id of exactly 0 stops the lookup here; negative values such as -99 still reach
        ' the plugin cache, whereas the id overload rejects anything below 1.
        If id = 0 Then Return Result
        ' The caller's model is passed to the plugin cache unchanged, with every property the
        ' caller set, not only the Id.
        Dim _clientMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.UserFolder, Constants.ClientContextMenuSecondaryCategory, model)

        If (_clientMenuItems IsNot Nothing) AndAlso (_clientMenuItems.Count > 0) Then
            Result.AddRange(_clientMenuItems)
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Collects other plugin or internally provided Transfer Commands.
    ''' </summary>
    ''' <param name="model"></param>
    ''' <returns></returns>
    Private Function BuildTransferCommandsContexttMenuCategory(model As UserFolder) As List(Of IContextMenuItem)
        Dim Result = New List(Of IContextMenuItem)()

        Dim id = Convert.ToInt32(model.Id)

        ' Same zero-only check as the secondary builder.
        If id = 0 Then Return Result
        Dim _clientMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.UserFolder, Constants.ClientContextMenuTransferCommandCategory, model)

        If (_clientMenuItems IsNot Nothing) AndAlso (_clientMenuItems.Count > 0) Then
            Result.AddRange(_clientMenuItems)
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Collects other plugin or internally provided Settings commands.
    ''' </summary>
    ''' <param name="model"></param>
    ''' <returns></returns>
    Private Function BuildObjectSettingsContextMenuCategory(model As UserFolder) As List(Of IContextMenuItem)
        Dim Result = New List(Of IContextMenuItem)()

        Dim id = Convert.ToInt32(model.Id)

        If id = 0 Then Return Result
        Dim _clientMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.UserFolder, Constants.ClientContextMenuObjectSettingsCategory, model)

        If (_clientMenuItems IsNot Nothing) AndAlso (_clientMenuItems.Count > 0) Then
            Result.AddRange(_clientMenuItems)
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Collects other plugin or internally provided Commands.
    ''' </summary>
    ''' <param name="model"></param>
    ''' <returns></returns>
    Private Function BuildObjectCommandsContextMenuCategory(model As UserFolder) As List(Of IContextMenuItem)
        Dim Result = New List(Of IContextMenuItem)()

        Dim id = Convert.ToInt32(model.Id)

        ' As in the other model builders, only 0 is excluded, so a negative Id can still be
        ' offered Delete when the user holds CreateUsers and DeleteUsers.
        If id = 0 Then Return Result
        If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CreateUsers) AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.DeleteUsers) Then
            Result.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Delete", True), CommandHelpers.GetPermissionCommand(Constants.UserFolderDeleteCommandGuid), model))
        End If

        Return Result
    End Function
End Class
End Namespace
