' Builds the right-click menu for one or more scripts with the same five-category layout as the
' network device menu, using commands looked up by id from the command service singleton. Open and
' Duplicate appear only when the user holds both the edit-and-perform and create-and-modify script
' permissions, and Delete only with the delete permission. Send To with a Script Folder target
' always appears, and the other categories hold plugin items cached for the script type. The
' selection object is passed unchanged to every builder and command, so commands receive a single
' script or a script sequence exactly as given.
Imports EvvaLin.Models
Imports MireVia.ContextMenuService.Interfaces
Imports EvvaLin.Interfaces
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.RepositoryAccess
Imports EvvaLin.Repositories
Imports EvvaLinCommon
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports MireVia.Commands
Imports MireVia.Localization

Namespace ContextMenuService.Services
    Public Class ScriptContextMenuService
        Implements IContextMenuService

        Private _localizationService As ILocalizationService = Global.MireVia.Localization.LocalizationService.Instance
        Private ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        ''' <summary>
        ''' Building a script menu from a numeric id is not supported; only the object overload
        ''' yields items.
        ''' </summary>
        Public Function BuildContextMenuItems(Optional id As Integer = Nothing) As List(Of IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
            Throw New NotImplementedException()
        End Function

        Public Function BuildContextMenuItems(parameter As Object) As List(Of IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
            ' Nothing, or anything other than a Script or a Script sequence, gives an empty menu
            ' before any permission check or command lookup runs.
            If parameter Is Nothing OrElse (Not TypeOf parameter Is IEnumerable(Of Script) AndAlso Not TypeOf parameter Is Script) Then Return New List(Of IContextMenuItem)

            Dim contextMenuItems = New List(Of IContextMenuItem)

            ' Categories are joined as in the network device menu, with a separator after each
            ' non-empty category among the first four. Because the transfer category always
            ' contains Send To, the list is never empty when the trailing-separator check runs.
            Try

                Dim firstCategory = BuildPrimaryContextMenuCategory(parameter)
                contextMenuItems.AddRange(firstCategory)
                If firstCategory.Count > 0 Then contextMenuItems.Add(New ContextMenuSeparator)

                Dim secondCategory = BuildSecondaryContextMenuCategory(parameter)
                contextMenuItems.AddRange(secondCategory)
                If secondCategory.Count > 0 Then contextMenuItems.Add(New ContextMenuSeparator)

                Dim thirdCategory = BuildTransferCommandsContextMenuCategory(parameter)
                contextMenuItems.AddRange(thirdCategory)
                If thirdCategory.Count > 0 Then contextMenuItems.Add(New ContextMenuSeparator)

                Dim fourthCategory = BuildObjectSettingsContextMenuCategory(parameter)
                contextMenuItems.AddRange(fourthCategory)
                If fourthCategory.Count > 0 Then contextMenuItems.Add(New ContextMenuSeparator)

                Dim fifthCategory = BuildObjectCommandsContextMenuCategory(parameter)
                contextMenuItems.AddRange(fifthCategory)

                'Check if the final object is a context menu separator
                If (TryCast(contextMenuItems.Last, ContextMenuSeparator) IsNot Nothing) Then contextMenuItems.RemoveAt(contextMenuItems.IndexOf(contextMenuItems.Last))

            Catch ex As Exception
                ' On failure the error is logged and the items gathered before it are still
                ' returned by the line below.
                g_Logger.LogEvent(String.Format("Error in ScriptContextMenuService performing {0}: {1}", "BuildContextMenuItems", ex.Message), EventLogEntryType.Error, 1, False)
            End Try
            Return contextMenuItems
        End Function

        Private Function BuildPrimaryContextMenuCategory(ByVal parameter As Object) As List(Of IContextMenuItem)
            Dim categoryMenuItems = New List(Of IContextMenuItem)

            ' Both script permissions are required; a user holding only one of them gets no Open
            ' item.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditAndPerformScripts) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateAndModifyScripts) Then
                ' TryCast leaves the command Nothing if the registered command is not an
                ' IPermissionCommand.
                categoryMenuItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Open"), TryCast(CommandServiceSingleton.Instance.GetCommand(Constants.OpenScriptCommandGuid), IPermissionCommand), parameter))
            End If

            Return categoryMenuItems
        End Function

        Private Function BuildSecondaryContextMenuCategory(ByVal parameter As Object) As List(Of IContextMenuItem)
            Dim categoryMenuItems = New List(Of IContextMenuItem)

            'plugin loader code
            Dim pluginMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(ManagedType.Script, Constants.ClientContextMenuSecondaryCategory, parameter)
            If pluginMenuItems IsNot Nothing AndAlso pluginMenuItems.Count > 0 Then categoryMenuItems.AddRange(pluginMenuItems)

            Return categoryMenuItems
        End Function

        Private Function BuildTransferCommandsContextMenuCategory(ByVal parameter As Object) As List(Of IContextMenuItem)
            Dim categoryMenuItems = New List(Of IContextMenuItem)

            ' ADD DUPLICATE to Type list
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditAndPerformScripts) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateAndModifyScripts) Then
                ' Duplicate is gated by the same two permissions as Open.
                categoryMenuItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Duplicate"), TryCast(CommandServiceSingleton.Instance.GetCommand(Constants.DuplicateScriptCommandGuid), IPermissionCommand), parameter))
            End If


            ' ADD SEND TO to Type list
            Dim sendToItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "SendTo"))
            ' Send To and its Script Folder target are added without any permission check in this
            ' method.
            sendToItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "ScriptFolder"), TryCast(CommandServiceSingleton.Instance.GetCommand(Constants.SendToScriptFolder), IPermissionCommand), parameter), False)
            categoryMenuItems.Add(sendToItem)

            'plugin loader code
            Dim pluginMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(ManagedType.Script, Constants.ClientContextMenuTransferCommandCategory, parameter)
            If pluginMenuItems IsNot Nothing AndAlso pluginMenuItems.Count > 0 Then categoryMenuItems.AddRange(pluginMenuItems)

            Return categoryMenuItems
        End Function

        ''' <summary>
        ''' Holds only plugin items for the object-settings category, so it is empty, and gets no
        ''' separator, when none are cached.
        ''' </summary>
        Private Function BuildObjectSettingsContextMenuCategory(ByVal parameter As Object) As List(Of IContextMenuItem)
            Dim categoryMenuItems = New List(Of IContextMenuItem)

            'plugin loader code
            Dim pluginMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(ManagedType.Script, Constants.ClientContextMenuObjectSettingsCategory, parameter)
            If pluginMenuItems IsNot Nothing AndAlso pluginMenuItems.Count > 0 Then categoryMenuItems.AddRange(pluginMenuItems)

            Return categoryMenuItems
        End Function

        Private Function BuildObjectCommandsContextMenuCategory(ByVal parameter As Object) As List(Of IContextMenuItem)
            Dim categoryMenuItems = New List(Of IContextMenuItem)

            ' Delete needs only the delete permission, independent of the two permissions that
            ' gate Open and Duplicate.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DeleteScripts) Then
                categoryMenuItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Delete"), TryCast(CommandServiceSingleton.Instance.GetCommand(Constants.DeleteScriptCommandGuid), IPermissionCommand), parameter))
            End If


            Return categoryMenuItems
        End Function
    End Class
End Namespace
