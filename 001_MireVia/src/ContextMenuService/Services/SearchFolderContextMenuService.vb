' Assembles the right-click menu for a search folder by gathering five categories in a fixed
' order: primary, secondary, transfer commands, object settings and object commands. A separator
' follows each non-empty category except the last, and any separator left at the end is then
' removed. Only a non-zero folder Id produces items; the four categories after primary return
' nothing for Id 0. Any exception during assembly is logged with the folder Id, and whatever items
' were added before the failure are still returned.
Imports MireVia.ContextMenuService.Interfaces
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces


Namespace ContextMenuService.Services
Public Class SearchFolderContextMenuService
    Implements IContextMenuService

    ''' <summary>
    ''' Shared localization instance; its only use here is the text of the Delete item.
    ''' </summary>
    Private _localizationService As ILocalizationService = Localization.LocalizationService.Instance
    Private ReadOnly Property LocalizationService As ILocalizationService
        Get
            Return _localizationService
        End Get
    End Property

    Public Function BuildContextMenuItems(model As Object) As List(Of IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
        Dim menuItems As New List(Of IContextMenuItem)
        ' Any model that is not a SearchFolder, including Nothing, yields an empty menu rather
        ' than an error.
        If TypeOf model IsNot SearchFolder Then Return menuItems


        Try
            Dim primaryMenuItems = BuildPrimaryContextMenuCategory(DirectCast(model, SearchFolder))
            menuItems.AddRange(primaryMenuItems)
            If primaryMenuItems.Count > 0 Then menuItems.Add(New ContextMenuSeparator)

            Dim secondaryMenuItems = BuildSecondaryContextMenuCategory(DirectCast(model, SearchFolder))
            menuItems.AddRange(secondaryMenuItems)
            If secondaryMenuItems.Count > 0 Then menuItems.Add(New ContextMenuSeparator)

            Dim transferCommandsMenuItems = BuildTransferCommandsContexttMenuCategory(DirectCast(model, SearchFolder))
            menuItems.AddRange(transferCommandsMenuItems)
            If transferCommandsMenuItems.Count > 0 Then menuItems.Add(New ContextMenuSeparator)

            Dim objectSettingsMenuItems = BuildObjectSettingsContextMenuCategory(DirectCast(model, SearchFolder))
            menuItems.AddRange(objectSettingsMenuItems)
            If objectSettingsMenuItems.Count > 0 Then menuItems.Add(New ContextMenuSeparator)

            Dim objectCommandMenuItems = BuildObjectCommandsContextMenuCategory(DirectCast(model, SearchFolder))
            menuItems.AddRange(objectCommandMenuItems)

            ' A separator is added only when a category had items, so the list can end in one. For
            ' example, if only transfer commands are present, the list is [transfer items,
            ' separator]. Without this step, a dangling divider would appear at the bottom.
            If menuItems.Count > 0 AndAlso TypeOf menuItems.Last() Is ContextMenuSeparator Then
                menuItems.RemoveAt(menuItems.IndexOf(menuItems.Last()))
            End If
        Catch ex As Exception
            ' The cast is safe here because the type check above ran before the Try block.
            g_Logger.LogEvent(String.Format("Error building Search Folder Context Menu for FolderId {0}: {1}", DirectCast(model, SearchFolder).Id, ex.Message), EventLogEntryType.[Error], 1)
        End Try
        Return menuItems
    End Function

    ''' <summary>
    ''' Builds a SearchFolder that carries only its Id, as a string. With the default Id of 0, every
    ''' category returns empty, so the result is an empty list.
    ''' </summary>
    Public Function BuildContextMenuItems(Optional id As Integer = 0) As List(Of IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
        Return BuildContextMenuItems(New SearchFolder With {.Id = id.ToString})
    End Function

    ''' <summary>
    ''' Returns an empty list, so no primary items or primary separator are ever produced.
    ''' </summary>
    Private Function BuildPrimaryContextMenuCategory(model As SearchFolder) As List(Of IContextMenuItem)
        Dim menuItems As New List(Of IContextMenuItem)
        Return menuItems
    End Function

    Private Function BuildSecondaryContextMenuCategory(model As SearchFolder) As List(Of IContextMenuItem)
        Dim menuItems As New List(Of IContextMenuItem)

        ' The string Id is converted to an integer. A value that cannot be converted throws, and
        ' the caller's Catch logs it. Id "0" returns no plugin items.
        If Convert.ToInt32(model.Id) = 0 Then Return menuItems

        ' Plugin-supplied items are read from a cache, keyed by the folder item type and this
        ' category's constant. A Nothing or empty result adds nothing.
        Dim pluginMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Folder, Constants.ClientContextMenuSecondaryCategory, model)
        If pluginMenuItems IsNot Nothing AndAlso pluginMenuItems.Count > 0 Then menuItems.AddRange(pluginMenuItems)
        Return menuItems
    End Function

    Private Function BuildTransferCommandsContexttMenuCategory(model As SearchFolder) As List(Of IContextMenuItem)
        Dim menuItems As New List(Of IContextMenuItem)

        If Convert.ToInt32(model.Id) = 0 Then Return menuItems

        ' Same cache lookup as the secondary category, but keyed by the transfer-command category
        ' constant.
        Dim pluginMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Folder, Constants.ClientContextMenuTransferCommandCategory, model)
        If pluginMenuItems IsNot Nothing AndAlso pluginMenuItems.Count > 0 Then menuItems.AddRange(pluginMenuItems)
        Return menuItems
    End Function

    Private Function BuildObjectSettingsContextMenuCategory(model As SearchFolder) As List(Of IContextMenuItem)
        Dim menuItems As New List(Of IContextMenuItem)

        If Convert.ToInt32(model.Id) = 0 Then Return menuItems

        ' Same cache lookup, keyed by the object-settings category constant.
        Dim pluginMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Folder, Constants.ClientContextMenuObjectSettingsCategory, model)
        If pluginMenuItems IsNot Nothing AndAlso pluginMenuItems.Count > 0 Then menuItems.AddRange(pluginMenuItems)

        Return menuItems
    End Function

    Private Function BuildObjectCommandsContextMenuCategory(model As SearchFolder) As List(Of IContextMenuItem)
        Dim menuItems As New List(Of IContextMenuItem)

        If Convert.ToInt32(model.Id) = 0 Then Return menuItems

        ' Delete is offered only when the user holds this system permission. Its label is the
        ' localized "Global"/"Delete" string, and its command is resolved from the
        ' delete-search-folder command Guid, with the folder model attached.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.G_RECREATEDELETEOBJECT_TREEPROMPT) = True Then
            menuItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Delete"),
                                            Commands.CommandHelpers.GetPermissionCommand(Constants.DeleteSearchFolderCommandGuid),
                                            model))
        End If
        Return menuItems
    End Function
End Class
End Namespace
