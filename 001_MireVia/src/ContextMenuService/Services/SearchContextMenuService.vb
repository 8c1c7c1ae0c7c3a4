' Builds the right-click menu for Search objects as one flat list of items. The list holds up to
' five categories, each followed by a separator when it is not empty. The model-based
' BuildContextMenuItems checks the model's type, then calls the five category builders in a fixed
' order: primary, secondary, transfer, object settings and object commands. It then drops a
' trailing separator and logs any exception instead of throwing. The secondary category nests a
' "Commands" tree that the Get...CommandFolder helpers assemble, while the transfer, settings and
' part of the secondary categories come from the plugin item cache. Every item built here takes
' its label from the localization singleton, a command from GetPermissionCommand keyed by a
' Constants GUID, and the same model object as its parameter.
Imports IxbeDor.Extensions
Imports IxbeDor.Interfaces
Imports IxbeDor.Classes
Imports MireVia.ContextMenuService.Interfaces
Imports MireVia.Commands.CommandHelpers
Imports MireVia.Models
Imports MireVia.Extensions
Imports EvvaLin.Interfaces.Localization

Namespace ContextMenuService.Services
	Public Class SearchContextMenuService
		Implements IContextMenuService

#Region " Private Properties "

		''' <summary>
		''' Set only by the constructor; the menu-building code in this class does not read it.
		''' </summary>
		Private _restDal As IControlCenterDAL
        ''' <summary>
        ''' Taken once from the localization singleton when the instance is created. Every label in
        ''' this class is then looked up as GetString(section, key).
        ''' </summary>
        Private _localizationService As ILocalizationService = Localization.LocalizationService.Instance()

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' All builders read labels through this accessor rather than the field directly.
        ''' </summary>
        Private ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property


#End Region

        ''' <summary>
        ''' Initializes a new instance of <see cref="SearchContextMenuService"/>.
        ''' </summary>
        ''' <param name="restDal">The DAL to the REST context menu endpoint.</param>
        Public Sub New(restDal As IControlCenterDAL)
			_restDal = restDal
		End Sub

        ''' <summary>
        ''' Build the categorized menu items for the specified model to be used as a Search context menu.
        ''' </summary>
        ''' <param name="model"></param>
        ''' <returns>A list of categorized menu items.</returns>
        Public Function BuildContextMenuItems(model As Object) As List(Of IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
            ' This list is always returned. It stays empty for an unsupported model, and it may be
            ' partly filled if an exception interrupts the build.
            Dim menuItems As New List(Of IContextMenuItem)

            ' Only a single Search or an IEnumerable(Of Search) is accepted. Nothing fails both
            ' TypeOf tests, so a null model also yields an empty list.
            If TypeOf model IsNot EvvaLin.Models.Search AndAlso Not TypeOf model Is IEnumerable(Of EvvaLin.Models.Search) Then
                Return menuItems
            End If

            ' Everything added before an exception stays in the returned list. For example, a
            ' failure while building the transfer category returns the primary and secondary items
            ' plus the separator after them, because the trailing-separator cleanup below is
            ' skipped.
            Try
                Dim primaryMenuItems = BuildPrimaryContextMenuCategory(model)
                menuItems.AddRange(primaryMenuItems)
                ' A separator follows a category only if it added items, so an empty category
                ' never produces two separators in a row. The primary category always holds at
                ' least "Open", so this separator is always added.
                If primaryMenuItems.Count > 0 Then menuItems.Add(New ContextMenuSeparator)

                Dim secondaryMenuItems = BuildSecondaryContextMenuCategory(model)
                menuItems.AddRange(secondaryMenuItems)
                If secondaryMenuItems.Count > 0 Then menuItems.Add(New ContextMenuSeparator)

                ' The transfer, object settings and object commands categories follow the same
                ' pattern. The last one gets no separator of its own.
                Dim transferCommandsMenuItems = BuildTransferCommandsContexttMenuCategory(model)
                menuItems.AddRange(transferCommandsMenuItems)
                If transferCommandsMenuItems.Count > 0 Then menuItems.Add(New ContextMenuSeparator)

                Dim objectSettingsMenuItems = BuildObjectSettingsContextMenuCategory(model)
                menuItems.AddRange(objectSettingsMenuItems)
                If objectSettingsMenuItems.Count > 0 Then menuItems.Add(New ContextMenuSeparator)

                Dim objectCommandsMenuItems = BuildObjectCommandsContextMenuCategory(model)
                menuItems.AddRange(objectCommandsMenuItems)

                ' When the object commands category is empty, the list ends with the separator of
                ' the last non-empty category before it. That separator is removed here so the
                ' menu never ends with one. The list cannot be empty at this point because "Open"
                ' is always present, so Last does not throw.
                If (TryCast(menuItems.Last, ContextMenuSeparator) IsNot Nothing) Then
                    menuItems.RemoveAt(menuItems.IndexOf(menuItems.Last))
                End If
            Catch ex As Exception
				' The exception is swallowed after logging as an Error event with id 1, so callers
				' always receive a list.
				g_Logger.LogEvent($"Error building Search Context Menu. Message: {ex.Message}", EventLogEntryType.Error, 1)
			End Try
			Return menuItems
		End Function

        ''' <summary>
        ''' Build the categorized menu items for the specified Search to be used as a Search context menu.
        ''' </summary>
        ''' <param name="id">The Search for which to build the context menu.</param>
        ''' <returns>A list of categorized menu items.</returns>
        Public Function BuildContextMenuItems(Optional id As Integer = 0) As List(Of IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
            ' Wraps the id in a new Search whose Id is its string form, so the default 0 becomes
            ' "0". That object always passes the type check, which means this overload builds the
            ' full menu even for id 0.
            Return BuildContextMenuItems(New EvvaLin.Models.Search With {.Id = id.ToString})
        End Function

        ''' <summary>
        ''' Build the primary context menu items.
        ''' </summary>
        ''' <param name="param"></param>
        ''' <returns>The menu items for the primary category.</returns>
        Private Function BuildPrimaryContextMenuCategory(param As Object) As List(Of IContextMenuItem)
            Dim category As New List(Of IContextMenuItem)

            ' "Open" is added for every user with no permission check. The command is resolved
            ' from its GUID, and the model is passed as the command parameter.
            category.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Open"), GetPermissionCommand(Constants.OpenSearchWindowCommandGuid), param))

            ' Creating a search and sending one elsewhere are offered only to full administrators.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.FullAdministrator) Then
                category.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "CreateSearch"), GetPermissionCommand(Constants.CreateSearchCommandGuid), param))
                category.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "SendTo"), GetPermissionCommand(Constants.MoveSearchCommandGuid), param))
            End If

            Return category
        End Function

        ''' <summary>
        ''' Build the secondary context menu items.
        ''' </summary>
        ''' <param name="param"></param>
        ''' <returns>The menu items for the secondary category.</returns>
        Private Function BuildSecondaryContextMenuCategory(param As Object) As List(Of IContextMenuItem)
            Dim category As New List(Of IContextMenuItem)

            ' The whole "Commands" tree needs both the Viewing and the Commands permission. If
            ' either is missing, the category can still hold plugin items from the cache below.
            If (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Viewing) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Commands)) Then
                Dim commands As New ContextMenuItem(LocalizationService.GetString("Global", "Commands"))
                ' Notifications are suppressed while the five folders are added in this order, and
                ' the flag is reset only after the last add. New children must go between the two
                ' assignments to keep that batching.
                commands.Children.SuppressCollectionChanged = True
                commands.Children.Add(GetInventoryCommandFolder(param))
                commands.Children.Add(GetSystemToolsCommandFolder(param))
                commands.Children.Add(GetFileCommandFolder(param))
                commands.Children.Add(GetShutdownCommandFolder(param))
                commands.Children.Add(GetSystemCommandFolder(param))
                commands.Children.SuppressCollectionChanged = False
                category.Add(commands)
            End If

            ' Plugin items are looked up by the Search item type and the secondary category key,
            ' with the same model as parameter. A null or empty result is tolerated and adds
            ' nothing.
            Dim menuItemsFromCache = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Search, Constants.ClientContextMenuSecondaryCategory, param)

            If menuItemsFromCache IsNot Nothing AndAlso menuItemsFromCache.Count > 0 Then
                category.AddRange(menuItemsFromCache)
            End If

            Return category
        End Function

        ''' <summary>
        ''' Build the context menu items of type TransferCommand.
        ''' </summary>
        ''' <param name="param"></param>
        ''' <returns>The menu items for the TransferCommand category.</returns>
		Private Function BuildTransferCommandsContexttMenuCategory(param As Object) As List(Of IContextMenuItem)
			' The transfer category has no built-in entries, so it is empty unless the cache
			' supplies items for the transfer command category key.
			Dim category As New List(Of IContextMenuItem)

			Dim menuItemsFromCache = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Search, Constants.ClientContextMenuTransferCommandCategory, param)

			If menuItemsFromCache IsNot Nothing AndAlso menuItemsFromCache.Count > 0 Then
				category.AddRange(menuItemsFromCache)
			End If

			Return category
		End Function

        ''' <summary>
        ''' Build the context menu items of type ObjectSettings.
        ''' </summary>
        ''' <param name="param"></param>
        ''' <returns>The menu items for the ObjectSettings category.</returns>
		Private Function BuildObjectSettingsContextMenuCategory(param As Object) As List(Of IContextMenuItem)
			' Like the transfer category, the object settings category comes only from the cache,
			' under the object settings category key.
			Dim category As New List(Of IContextMenuItem)

			Dim menuItemsFromCache = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Search, Constants.ClientContextMenuObjectSettingsCategory, param)

			If menuItemsFromCache IsNot Nothing AndAlso menuItemsFromCache.Count > 0 Then
				category.AddRange(menuItemsFromCache)
			End If

			Return category
		End Function

        ''' <summary>
        ''' Build the context menu items of type ObjectCommand.
        ''' </summary>
        ''' <param name="param"></param>
        ''' <returns>The menu items for the ObjectCommand category.</returns>
		Private Function BuildObjectCommandsContextMenuCategory(param As Object) As List(Of IContextMenuItem)
			Dim category As New List(Of IContextMenuItem)

			' Rename and Delete are gated by separate permissions, so a user can get either one,
			' both or neither. When neither is granted, this category is empty and
			' BuildContextMenuItems strips the preceding separator.
			If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.FullAdministrator) Then
                category.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Rename"), GetPermissionCommand(Constants.RenameSearchCommandGuid), param))
            End If

            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DeleteData) Then
				category.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Delete"), GetPermissionCommand(Constants.DeleteSearchCommandGuid), param))
            End If

            Return category
		End Function

        ''' <summary>
        ''' Build the Inventory sub folder.
        ''' </summary>
        ''' <param name="param"></param>
        ''' <returns>A folder containing commands of Inventory type.</returns>
		Private Function GetInventoryCommandFolder(param As Object) As IContextMenuItem
			' Thirteen inventory commands are added in display order under one suppression window.
			' All labels come from the ComputerScreen section except "ResendPatches", which is
			' read from the RemoteCommand section.
			Dim folder As New ContextMenuItem(LocalizationService.GetString("Global", "Inventory"))
			folder.Children.SuppressCollectionChanged = True
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendEverything"), GetPermissionCommand(Constants.ComputerResendEverythingCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendEvents"), GetPermissionCommand(Constants.ComputerResendEventsCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendHardware"), GetPermissionCommand(Constants.ComputerResendHardwareCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendPrinters"), GetPermissionCommand(Constants.ComputerResendPrintersCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendProcesses"), GetPermissionCommand(Constants.ComputerResendProcessesCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("RemoteCommand", "ResendPatches"), GetPermissionCommand(Constants.ComputerResendPatchesCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendServices"), GetPermissionCommand(Constants.ComputerResendServicesCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendStartupList"), GetPermissionCommand(Constants.ComputerResendStartupListCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendDiskInfo"), GetPermissionCommand(Constants.ComputerResendDiskInfoCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendSoftware"), GetPermissionCommand(Constants.ComputerResendSoftwareCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendSystemInfo"), GetPermissionCommand(Constants.ComputerResendSystemInfoCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendNetworkInfo"), GetPermissionCommand(Constants.ComputerResendNetworkInfoCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UpdateConfig"), GetPermissionCommand(Constants.ComputerUpdateConfigCommandGuid), param))
			folder.Children.SuppressCollectionChanged = False

			Return folder
		End Function

        ''' <summary>
        ''' Build the System Tools sub folder.
        ''' </summary>
        ''' <param name="param"></param>
        ''' <returns>A folder containing commands of SystemTools type.</returns>
		Private Function GetSystemToolsCommandFolder(param As Object) As IContextMenuItem
			' Both submenus are created before any adds so that suppression can be switched on for
			' all three collections first.
			Dim folder As New ContextMenuItem(LocalizationService.GetString("Global", "SystemTools"))
			Dim windowsUpdate As New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "WindowsUpdateSettings"))
			Dim deployPatches As New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DeployPatches"))

			folder.Children.SuppressCollectionChanged = True
			windowsUpdate.Children.SuppressCollectionChanged = True
			deployPatches.Children.SuppressCollectionChanged = True

			' The Windows Update submenu gets seven commands and the deploy submenu gets three,
			' each with the same model parameter.
			windowsUpdate.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DisableUserAccessToWindowsUpdate"), GetPermissionCommand(Constants.ComputerDisableAccessToWindowsUpdateCommandGuid), param))
			windowsUpdate.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "EnableUserAccessToWindowsUpdate"), GetPermissionCommand(Constants.ComputerEnableAccessToWindowsUpdateCommandGuid), param))
			windowsUpdate.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ForceWindowsUpdateToRun"), GetPermissionCommand(Constants.ComputerForceWindowsUpdateToRunCommandGuid), param))
			windowsUpdate.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SetWSUSServerAddress"), GetPermissionCommand(Constants.ComputerSetWsusServerAddressCommandGuid), param))
			windowsUpdate.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SetWindowsUpdateForEvvaLinOnly"), GetPermissionCommand(Constants.ComputerSetWindowsUpdateForEvvaLinOnlyCommandGuid), param))
			windowsUpdate.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DisableWindowsUpdate"), GetPermissionCommand(Constants.ComputerDisableWindowsUpdateCommandGuid), param))
			windowsUpdate.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "InstallTheWindowsUpdateAgent"), GetPermissionCommand(Constants.ComputerInstallWindowsUpdateAgentCommandGuid), param))

			deployPatches.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DeployAllSecurityPatches"), GetPermissionCommand(Constants.ComputerDeployAllSecurityPatchesCommandGuid), param))
			deployPatches.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DeployApprovedPatches"), GetPermissionCommand(Constants.ComputerDeployApprovedPatchesCommandGuid), param))
			deployPatches.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DeployAllPatches"), GetPermissionCommand(Constants.ComputerDeployAllPatchesCommandGuid), param))

			' Top-level order is defaults, the Windows Update submenu, reattempt failed, approve
			' all, then the deploy submenu. The submenus are inserted as single items holding
			' their own children.
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SetWindowsUpdateDefaults"), GetPermissionCommand(Constants.ComputerSetWindowsUpdateDefaultsCommandGuid), param))
			folder.Children.Add(windowsUpdate)
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ReattemptFailedPatches"), GetPermissionCommand(Constants.ComputerReattemptFailedPatchesCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ApproveAllPatches"), GetPermissionCommand(Constants.ComputerApproveAllPatchesCommandGuid), param))
			folder.Children.Add(deployPatches)

			' Suppression is released on the innermost collections first and on the parent folder
			' last, the reverse of the order in which it was enabled.
			deployPatches.Children.SuppressCollectionChanged = False
			windowsUpdate.Children.SuppressCollectionChanged = False
			folder.Children.SuppressCollectionChanged = False

			Return folder
        End Function

        ''' <summary>
        ''' Build the File sub folder.
        ''' </summary>
        ''' <param name="param"></param>
        ''' <returns>A folder containing commands of File type.</returns>
		Private Function GetFileCommandFolder(param As Object) As IContextMenuItem
			' This folder holds only the disk cleanup command, but it uses the same
			' suppress/add/reset pattern as the other folders.
			Dim folder As New ContextMenuItem(LocalizationService.GetString("Global", "File"))

			folder.Children.SuppressCollectionChanged = True
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DiskCleanup"), GetPermissionCommand(Constants.ComputerDiskCleanupCommandGuid), param))
			folder.Children.SuppressCollectionChanged = False

			Return folder
		End Function

        ''' <summary>
        ''' Build the Shutdown sub folder.
        ''' </summary>
        ''' <param name="param"></param>
        ''' <returns>A folder containing commands of System type.</returns>
		Private Function GetShutdownCommandFolder(param As Object) As IContextMenuItem
			' The folder label comes from the RemoteCommand section while its eight power-state
			' commands use ComputerScreen labels. Hibernate is listed first and Shutdown last.
			Dim folder As New ContextMenuItem(LocalizationService.GetString("RemoteCommand", "Shutdown"))

			folder.Children.SuppressCollectionChanged = True
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Hibernate"), GetPermissionCommand(Constants.ComputerHibernateCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Logoff"), GetPermissionCommand(Constants.ComputerLogoffCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Reboot"), GetPermissionCommand(Constants.ComputerRebootCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "RebootToSafeMode"), GetPermissionCommand(Constants.ComputerRebootToSafemodeCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "RebootToSafeModeCommandPrompt"), GetPermissionCommand(Constants.ComputerRebootToSafemodeCommandPromptCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "LastKnownGood"), GetPermissionCommand(Constants.ComputerRebootToLastKnownGoodCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Suspend"), GetPermissionCommand(Constants.ComputerSuspendCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Shutdown"), GetPermissionCommand(Constants.ComputerShutdownCommandGuid), param))
			folder.Children.SuppressCollectionChanged = False

			Return folder
		End Function

        ''' <summary>
        ''' Build the System sub folder.
        ''' </summary>
        ''' <param name="param"></param>
        ''' <returns>A folder containing commands of System type.</returns>
		Private Function GetSystemCommandFolder(param As Object) As IContextMenuItem
			' The six remote agent maintenance commands are added in display order, starting with
			' forcing an update and ending with tracing.
			Dim folder As New ContextMenuItem(LocalizationService.GetString("Global", "System"))
			folder.Children.SuppressCollectionChanged = True
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ForceRemoteToUpdate"), GetPermissionCommand(Constants.ComputerForceRemoteAgentUpdateCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SendRemoteAgentErrorLog"), GetPermissionCommand(Constants.ComputerSendRemoteAgentErrorLogCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UninstallRemoteAgent"), GetPermissionCommand(Constants.ComputerUninstallRemoteAgentCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "RestartRemoteAgent"), GetPermissionCommand(Constants.ComputerRestartRemoteAgentCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UpdatePlugins"), GetPermissionCommand(Constants.ComputerUpdatePluginsCommandGuid), param))
			folder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Tracing"), GetPermissionCommand(Constants.ComputerTracingCommandGuid), param))
			folder.Children.SuppressCollectionChanged = False

			Return folder
		End Function

	End Class
End Namespace
