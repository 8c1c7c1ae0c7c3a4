' Builds the right-click menu for a ScriptFolder by running five category builders in a fixed
' order (create, secondary, transfer, settings, object commands) and joining their non-empty
' outputs with separators. Each builder converts the folder's Id to an integer and adds nothing
' unless it is positive. Built-in items also depend on the current user's rights in g_Permissions,
' while the secondary, transfer and settings categories pull plugin items from
' ContextMenuServiceHelper's cache for the ScriptFolder type. Only the model overload produces
' items.
Imports EvvaLin.Interfaces.Localization
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports MireVia.ContextMenuService.Interfaces
Imports MireVia.Localization
Imports EvvaLin.Models
Imports MireVia.Commands
Namespace ContextMenuService.Services
''' <summary>
''' Responsible for building context menus for scripts.
''' </summary>
Public Class ScriptFolderContextMenuService
    Implements IContextMenuService
    ''' <summary>
    ''' Captured once per instance from the localization singleton, and read through the
    ''' LocalizationService property for every caption in this class.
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
    Public Overloads Function BuildContextMenuItems(model As [Object]) As List(Of IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
        Dim Result = New List(Of IContextMenuItem)()
        ' Anything that is not a ScriptFolder, including Nothing, yields an empty list before any
        ' builder runs, so the cast on the next line cannot fail.
        If TypeOf model IsNot ScriptFolder Then Return New List(Of IContextMenuItem)()
        Dim _Model = DirectCast(model, ScriptFolder)
        ' An exception from a builder, such as Convert.ToInt32 failing on a non-numeric Id, is
        ' logged below and the items gathered so far are returned; a failure in the first builder
        ' therefore gives an empty list.
        Try

            Dim _primary = BuildPrimaryContextMenuCategory(_Model)

            ' Each non-empty category is followed by a separator to keep groups apart, and empty
            ' categories add nothing, so two separators never end up adjacent.
            If _primary.Count > 0 Then
                Result.AddRange(_primary)
                Result.Add(New ContextMenuSeparator())
            End If

            Dim _secondary = BuildSecondaryContextMenuCategory(_Model)

            If _secondary.Count > 0 Then
                Result.AddRange(_secondary)
                Result.Add(New ContextMenuSeparator())
            End If

            Dim _transfer = BuildTransferContextMenuCategory(_Model)

            If _transfer.Count > 0 Then
                Result.AddRange(_transfer)
                Result.Add(New ContextMenuSeparator())
            End If

            Dim _settings = BuildObjectSettingsContextMenuCategory(_Model)

            If _settings.Count > 0 Then
                Result.AddRange(_settings)
                Result.Add(New ContextMenuSeparator())
            End If

            Dim _commands = BuildObjectCommandsContextMenuCategory(_Model)

            If _commands.Count > 0 Then
                Result.AddRange(_commands)
                Result.Add(New ContextMenuSeparator())
            End If

            ' Drops the separator left after the last non-empty category. Example: create gives
            ' one item, transfer gives two, the rest are empty, so [Create, Sep, T1, T2, Sep]
            ' becomes [Create, Sep, T1, T2].
            If Result.Count > 0 AndAlso TypeOf Result.Last() Is ContextMenuSeparator Then
                Result.RemoveAt(Result.IndexOf(Result.Last()))
            End If
        Catch ex As Exception
            g_Logger.LogEvent("Error building context menu for scripts. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

        Return Result
    End Function


    ''' <summary>
    ''' Script folder menus are built from a model only.
    ''' </summary>
    ''' <returns>An empty list.</returns>
    Public Overloads Function BuildContextMenuItems(Optional ByVal id As Integer = 0) As List(Of IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
        ' Script folder items need the folder model, so this overload satisfies the interface and
        ' returns an empty list for any id.
        Return New List(Of IContextMenuItem)()
    End Function


    ''' <summary>
    ''' Collects the Create type commands for Script Folders.
    ''' </summary>
    ''' <param name="model"></param>
    ''' <returns></returns>
    Private Function BuildPrimaryContextMenuCategory(model As ScriptFolder) As List(Of IContextMenuItem)
        Dim Result = New List(Of IContextMenuItem)()

        Dim id = Convert.ToInt32(model.Id)
        ' Needs a positive id and the CreateModifyScripts right; the item's argument is the
        ' integer id, whereas the delete item is given the whole model. TryCast yields Nothing
        ' instead of throwing if the command found is not an IPermissionCommand.
        If id > 0 AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CreateModifyScripts) Then
            Result.Add(New ContextMenuItem(LocalizationService.GetString("Global", "CreateScript", True), TryCast(CommandHelpers.GetCommand(Constants.CreateScriptCommandGuid, Nothing), IPermissionCommand), id))
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Collects other plugin or internally provided Secondary Commands.
    ''' </summary>
    ''' <param name="model"></param>
    ''' <returns></returns>
    Private Function BuildSecondaryContextMenuCategory(model As ScriptFolder) As List(Of IContextMenuItem)
        Dim Result = New List(Of IContextMenuItem)()

        Dim id = Convert.ToInt32(model.Id)
        If id > 0 Then
            ' The deploy wizard is offered only when the user may both create or modify scripts
            ' and run them.
            If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.CreateModifyScripts) AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.RunScripts) Then
                Result.Add(New ContextMenuItem(LocalizationService.GetString("Global", "AppDeployWizard", True), TryCast(CommandHelpers.GetCommand(Constants.AppDeployWizardCommandGuid, Nothing), IPermissionCommand), id))
            End If

            ' A Nothing or empty result from the plugin cache simply contributes no items.
            Dim _clientMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.ScriptFolder, Constants.ClientContextMenuSecondaryCategory, model)
            If (_clientMenuItems IsNot Nothing) AndAlso (_clientMenuItems.Count > 0) Then
                Result.AddRange(_clientMenuItems)
            End If

        End If
        Return Result
    End Function

    ''' <summary>
    ''' Collects other plugin or internally provided Transfer Commands.
    ''' </summary>
    ''' <param name="model"></param>
    ''' <returns></returns>
    Private Function BuildTransferContextMenuCategory(model As ScriptFolder) As List(Of IContextMenuItem)
        Dim Result = New List(Of IContextMenuItem)()

        Dim id = Convert.ToInt32(model.Id)
        If id > 0 Then
            ' This category holds only plugin items, so a folder with no registered transfer items
            ' gets no transfer group and no separator for it.
            Dim _clientMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.ScriptFolder, Constants.ClientContextMenuTransferCommandCategory, model)
            If (_clientMenuItems IsNot Nothing) AndAlso (_clientMenuItems.Count > 0) Then
                Result.AddRange(_clientMenuItems)
            End If
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Collects other plugin or internally provided Settings commands.
    ''' </summary>
    ''' <param name="model"></param>
    ''' <returns></returns>
    Private Function BuildObjectSettingsContextMenuCategory(model As ScriptFolder) As List(Of IContextMenuItem)
        Dim Result = New List(Of IContextMenuItem)()

        Dim id = Convert.ToInt32(model.Id)
        If id > 0 Then
            Dim _clientMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.ScriptFolder, Constants.ClientContextMenuObjectSettingsCategory, model)
            If (_clientMenuItems IsNot Nothing) AndAlso (_clientMenuItems.Count > 0) Then
                Result.AddRange(_clientMenuItems)
            End If
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Collects other plugin or internally provided Commands.
    ''' </summary>
    ''' <param name="model"></param>
    ''' <returns></returns>
    Private Function BuildObjectCommandsContextMenuCategory(model As ScriptFolder) As List(Of IContextMenuItem)
        Dim Result = New List(Of IContextMenuItem)()

        Dim id = Convert.ToInt32(model.Id)
        ' Delete needs a positive id and the DeleteScriptFolders right, and passes the model
        ' itself as the item's argument.
        If id > 0 AndAlso g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.DeleteScriptFolders) Then
            Result.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Delete", True), TryCast(CommandHelpers.GetCommand(Constants.DeleteScriptFolderCommandGuid, Nothing), IPermissionCommand), model))
        End If

        Return Result
    End Function
End Class
End Namespace
