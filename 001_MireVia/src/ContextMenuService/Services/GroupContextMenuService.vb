' Builds the right-click menu for a group of managed computers as a flat list of menu items, using
' the current user's permissions, localized captions, data-access lookups and plugin items from a
' cache. The public entry point calls five private category builders in a fixed order: primary,
' secondary, transfer commands, object settings and object commands. It joins the non-empty
' results with separators and drops a trailing one. The secondary builder fills a nested
' "Commands" sub-menu through six helper methods that each build one branch of computer commands
' aimed at the group. Every item that runs a command carries a TargetedObject made from the group
' id and the group managed type, so the command knows its target.
Imports EvvaLinCommon.ManagedEnums
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports MireVia.ContextMenuService.Interfaces
Imports MireVia.Commands
Imports EvvaLin.Interfaces
Imports EvvaLin.Interfaces.Localization

Namespace ContextMenuService.Services
''' <summary>
''' Serves as the context-menu service for groups, selected by the model it accepts. It holds no
''' per-call state beyond the data-access object and the localization service, so one instance can
''' build menus for many groups.
''' </summary>
Public Class GroupContextMenuService
    Implements IContextMenuService

    ''' <summary>
    ''' Set once by the constructor. It is passed to the helper calls that load custom commands,
    ''' scripts and data-view folders, never queried directly here.
    ''' </summary>
    Private _dal As IControlCenterDAL

    ''' <summary>
    ''' Starts as the application-wide localization singleton when the instance is created. Every
    ''' caption in the menu is looked up through it with a section name and a key.
    ''' </summary>
    Private _localizationService As ILocalizationService = MireVia.Localization.LocalizationService.Instance
    Private ReadOnly Property LocalizationService As ILocalizationService
        Get
            Return _localizationService
        End Get
    End Property

    ''' <summary>
    ''' The constructor stores only the data-access object; the localization service is already set
    ''' by the field initializer.
    ''' </summary>
    Public Sub New(dal As IControlCenterDAL)
        Me._dal = dal
    End Sub

    ''' <summary>
    ''' Entry point for a model object. Anything that is not an EvvaLin Group gives an empty list,
    ''' so the caller can offer any model and show no menu for the wrong type.
    ''' </summary>
    Public Function BuildContextMenuItems(model As Object) As List(Of IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
        If Not TypeOf model Is EvvaLin.Models.Group Then
            Return New List(Of IContextMenuItem)
        End If
        ' The Id is converted with Convert.ToInt32, which returns 0 for a Nothing Id. That sends
        ' the call into the no-group path, where only "Create Group" can appear. A non-numeric Id
        ' throws here, before the Try block in the other overload is reached.
        Return BuildContextMenuItems(Convert.ToInt32(DirectCast(model, EvvaLin.Models.Group).Id))
    End Function

    ''' <summary>
    ''' Entry point for a numeric id; 0 (the default) or any negative value means no specific group.
    ''' For such ids the secondary, transfer, object-settings and object-commands builders all
    ''' return empty lists, so only the primary category can add anything.
    ''' </summary>
    Public Function BuildContextMenuItems(Optional groupId As Int32 = 0) As List(Of IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
        ' Collects the finished menu. It is returned even after an exception, holding whatever
        ' categories were added before the failure.
        Dim primaryMenuItems As New List(Of IxbeDor.Interfaces.IContextMenuItem)

        ' A failure in any category is logged and not rethrown. Categories after the failing one
        ' are skipped, and the trailing-separator trim below is skipped as well.
        Try

            ' Each category goes through the same pattern: items are appended only when there are
            ' some, and a separator follows them. That way an empty category leaves no double
            ' separator between its neighbours.
            Dim menuItems = BuildPrimaryContextMenuCategory(groupId) ' The group specific items
            If menuItems.Count > 0 Then
                primaryMenuItems.AddRange(menuItems)
                primaryMenuItems.Add(New ContextMenuSeparator)
            End If

            menuItems = BuildSecondaryContextMenuCategory(groupId) ' This will eventually become the plugin portion.
            If menuItems.Count > 0 Then
                primaryMenuItems.AddRange(menuItems)
                primaryMenuItems.Add(New ContextMenuSeparator)
            End If

            menuItems = BuildTransferCommandsContextMenuCategory(groupId) ' Transfer commands from Add-Ons
            If menuItems.Count > 0 Then
                primaryMenuItems.AddRange(menuItems)
                primaryMenuItems.Add(New ContextMenuSeparator)
            End If

            menuItems = BuildObjectSettingsContextMenuCategory(groupId) ' Object Settings block
            If menuItems.Count > 0 Then
                primaryMenuItems.AddRange(menuItems)
                primaryMenuItems.Add(New ContextMenuSeparator)
            End If

            ' The last category adds no separator after itself. Earlier categories each add one,
            ' so a trailing separator is left whenever this category is empty.
            menuItems = BuildObjectCommandsContextMenuCategory(groupId)
            If menuItems.Count > 0 Then
                primaryMenuItems.AddRange(menuItems)
            End If

            'Remove any separators at the end...
            If primaryMenuItems.Count > 0 AndAlso TypeOf primaryMenuItems.Last Is ContextMenuSeparator Then
                ' Example: with a group id of 0 and the create permissions granted, the list is
                ' "Create Group" followed by a separator. The separator is removed here, leaving
                ' one item. Only one trailing element is checked, and the pattern above never puts
                ' two separators in a row.
                primaryMenuItems.RemoveAt(primaryMenuItems.IndexOf(primaryMenuItems.Last))
            End If

        Catch ex As Exception
            ' The last argument and the event id 1 are passed unchanged to the shared logger. Only
            ' the exception message is logged, not the stack trace.
            g_Logger.LogEvent("Error building context menu for groups. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
        End Try

        ' Returns a list in every case: empty for a non-group model, partial after a logged
        ' failure, or the full menu.
        Return primaryMenuItems


    End Function


#Region "Category Builder Methods"

    ' This block will build group specific items, for instance "Open" and "Create Group", that are not provided by Add-ons.
    Private Function BuildPrimaryContextMenuCategory(Optional groupId As Int32 = 0) As List(Of IContextMenuItem)
        ' Order of items here is the order shown: "Open" before "Create Group".
        Dim primaryContextMenuItems As New List(Of IContextMenuItem)
        ' One target object is shared by both items in this category.
        Dim targetedObject = New TargetedObject(groupId, EvvaLin.Interfaces.ManagedType.tGroup)

        ' "Open" needs a real group, so it is left out when the id is 0 or negative.
        If groupId > 0 Then
            primaryContextMenuItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Open"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.GroupOpenCommandGuid), targetedObject))
        End If

        ' "Create Group" does not depend on the id. It needs both the create-group and the general
        ' administrative system permissions, so it can appear even when no group is selected.
        If g_Permissions.SystemAccess(UserPermissions.CreateGroup) AndAlso g_Permissions.SystemAccess(UserPermissions.GeneralAdministrative) Then
            primaryContextMenuItems.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "CreateGroup"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.GroupCreateCommandGuid), targetedObject))
        End If

        Return primaryContextMenuItems
    End Function


    ''' <summary>
    ''' Builds the middle block, which for a positive id always contains at least the data-view
    ''' folder entry. In practice the separator after it in the entry point is therefore always
    ''' added.
    ''' </summary>
    Private Function BuildSecondaryContextMenuCategory(Optional groupId As Int32 = 0) As List(Of IContextMenuItem)
        Dim secondaryContextMenuItems As New List(Of IContextMenuItem)
        ' Without a group there is nothing to add, run or script against, so the whole category is
        ' empty.
        If groupId <= 0 Then Return secondaryContextMenuItems


        Dim targetedObject = New TargetedObject(groupId, EvvaLin.Interfaces.ManagedType.tGroup)

        ' Start of "ADD" sub-menu
        Dim addContextMenu As New ContextMenuItem(LocalizationService.GetString("Global", "Add"))

        ' The "Add" sub-menu is built first and kept only when at least one of its three
        ' permission-gated children was added. Each child has its own check; "Remote Monitor"
        ' needs both the general administrative and the remote monitor wizard permissions.
        If g_Permissions.SystemAccess(UserPermissions.AddClient) Then
            addContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Client"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.AddClientToGroupCommandGuid), targetedObject), False)
        End If

        If g_Permissions.SystemAccess(UserPermissions.GeneralAdministrative) AndAlso g_Permissions.SystemAccess(UserPermissions.OpenRemoteMonitorWizard) Then
            addContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "RemoteMonitor"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.OpenMonitorWizardCommandGuid), targetedObject), False)
        End If

        If g_Permissions.SystemAccess(UserPermissions.Search) Then
            addContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Search"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.AddSearchToGroupCommandGuid), targetedObject), False)
        End If

        ' An empty "Add" parent would open an empty sub-menu, so it is dropped when none of its
        ' checks passed.
        If addContextMenu.Children.Count > 0 Then
            secondaryContextMenuItems.Add(addContextMenu)
        End If


        'Commands
        If g_Permissions.GroupAccess(ComputerPermissions.CanRunCommands, groupId) Then
            ' The commands sub-menu is gated by the per-group run-commands permission rather than
            ' a system permission. Its six built-in branches are added in a fixed order without
            ' further checks.
            Dim commandsContextMenu = New ContextMenuItem(LocalizationService.GetString("Global", "Commands"))

            ' A failure in one branch is logged, and the branches added before it stay in place.
            ' The sub-menu is still added below with whatever it holds at that point.
            Try
                AddInventoryCommands(commandsContextMenu, groupId)
                AddSystemToolsCommands(commandsContextMenu, groupId)
                AddFileCommands(commandsContextMenu, groupId)
                AddShutdownCommands(commandsContextMenu, groupId)
                AddRemoteAgentCommands(commandsContextMenu, groupId)
                AddMessageCommands(commandsContextMenu, groupId)

                ' Custom commands of the computer-commands category are loaded through the
                ' data-access object. They go after a separator at the bottom of the "Commands"
                ' sub-menu, below the message item.
                Dim customCommands = ContextMenuServiceHelper.GetCustomCommands(CustomCommandCategory.ComputerCommands, _dal)
                If customCommands.Count > 0 Then
                    ' Custom-command entries and their separator are added with the flag set to
                    ' True, while built-in entries throughout this file use False.
                    commandsContextMenu.Children.Add(New ContextMenuSeparator, True)
                    commandsContextMenu.Children.AddRange(customCommands, True)
                End If

            Catch ex As Exception
                ' The message names the commands sub-menu, which sets it apart in the log from the
                ' outer failure logged by the entry point.
                g_Logger.LogEvent("Error building commands context menu for groups. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
            End Try

            ' Added even when it is empty, which happens if the first branch threw.
            secondaryContextMenuItems.Add(commandsContextMenu)

        End If

        'Scripts
        If g_Permissions.SystemAccess(UserPermissions.OpenScripts) AndAlso g_Permissions.GroupAccess(ComputerPermissions.CanRunScripts, groupId) Then
            ' Scripts need both the system scripts permission and the per-group run-scripts
            ' permission. Three script groups are looked up for the same group and managed type;
            ' the three calls differ only in their trailing arguments.
            Dim scriptsContextMenu = New ContextMenuItem(LocalizationService.GetString("Global", "Scripts"))
            ' Set when any one of the three lookups returns items. It decides whether the three
            ' sub-menus are attached at all.
            Dim hasScripts As Boolean = False

            Dim computerScriptsContextMenu As New ContextMenuItem(LocalizationService.GetString("ContextMenu", "ComputerScripts")) '"Computer Scripts"
            ' Only the first flag argument is given, so the helper's defaults apply to the rest.
            Dim computerScripts As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetScriptContextMenus(_dal, groupId, EvvaLin.Interfaces.ManagedType.tGroup, True)
            If computerScripts.Count > 0 Then
                computerScriptsContextMenu.Children.AddRange(computerScripts, False)
                hasScripts = True
            End If

            Dim networkDeviceScriptsContextMenu As New ContextMenuItem(LocalizationService.GetString("NetworkDevice", "NetworkDeviceScripts")) '"Network Device Scripts"
            ' Same lookup with the trailing flag set to True and the first flag set to False.
            Dim networkDeviceScripts As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetScriptContextMenus(_dal, groupId, EvvaLin.Interfaces.ManagedType.tGroup, False, Nothing, Nothing, Nothing, True)
            If networkDeviceScripts.Count > 0 Then
                networkDeviceScriptsContextMenu.Children.AddRange(networkDeviceScripts, False)
                hasScripts = True
            End If

            Dim contactScriptsContextMenu As New ContextMenuItem(LocalizationService.GetString("ContextMenu", "ContactScripts")) '"Contact/User Scripts"
            ' Same lookup with the second flag set to True and the trailing flag set to False.
            Dim contactScripts As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetScriptContextMenus(_dal, groupId, EvvaLin.Interfaces.ManagedType.tGroup, False, True, Nothing, Nothing, False)
            If contactScripts.Count > 0 Then
                contactScriptsContextMenu.Children.AddRange(contactScripts, False)
                hasScripts = True
            End If

            ' All three sub-menus are attached together. So if only computer scripts exist, the
            ' network-device and contact sub-menus are still shown, with no children.
            If hasScripts Then
                scriptsContextMenu.Children.Add(computerScriptsContextMenu, False)
                scriptsContextMenu.Children.Add(networkDeviceScriptsContextMenu, False)
                scriptsContextMenu.Children.Add(contactScriptsContextMenu, False)
            End If

            ' The "Scripts" parent is added whenever the permission checks pass. With no scripts
            ' found it has no children.
            secondaryContextMenuItems.Add(scriptsContextMenu)
        End If

        ' The data-view folder sub-menu is added without a permission check or an empty check
        ' here. Whatever the helper returns is appended, so its own rules decide what it holds.
        secondaryContextMenuItems.Add(ContextMenuServiceHelper.GetDataViewFolderSubMenu(New TargetedObject(groupId, EvvaLin.Interfaces.ManagedType.tGroup), _dal, LocalizationService))

        ' Add-On pluggable items will show up here.
        Dim group = New EvvaLin.Models.Group With {.Id = groupId.ToString}
        ' Plugin items for the group type and this category constant are read from the plugin
        ' cache. The Group model passed in carries only the id, as a string.
        Dim pluginItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.tGroup, IxbeDor.Classes.Constants.ClientContextMenuSecondaryCategory, group)
        ' The cache lookup may return Nothing, so both a null check and a count check come before
        ' the items are appended.
        If pluginItems IsNot Nothing AndAlso pluginItems.Count > 0 Then
            secondaryContextMenuItems.AddRange(pluginItems)
        End If

        Return secondaryContextMenuItems
    End Function

    ''' <summary>
    ''' Holds only cached plugin items for the transfer-command category, so it is empty when no
    ''' plugin supplies any or when the id is not positive.
    ''' </summary>
    Private Function BuildTransferCommandsContextMenuCategory(Optional groupId As Int32 = 0) As List(Of IContextMenuItem)
        Dim transferCommandContextMenuItems As New List(Of IContextMenuItem)
        ' Same positive-id guard as the other group-specific builders.
        If groupId <= 0 Then Return transferCommandContextMenuItems

        ' Plugins receive a Group model with only its id set, as a string.
        Dim group = New EvvaLin.Models.Group With {.Id = groupId.ToString}
        Dim targetedObject = New TargetedObject(groupId, EvvaLin.Interfaces.ManagedType.tGroup)

        ' Add-On pluggable items will show up here.
        Dim pluginItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.tGroup, IxbeDor.Classes.Constants.ClientContextMenuTransferCommandCategory, group)
        ' Nothing or an empty list from the cache both leave this category empty, and the entry
        ' point then adds no separator for it.
        If pluginItems IsNot Nothing AndAlso pluginItems.Count > 0 Then
            transferCommandContextMenuItems.AddRange(pluginItems)
        End If

        Return transferCommandContextMenuItems
    End Function

    ''' <summary>
    ''' Builds the settings block in the order Edit, Maintenance Mode, Send To, then plugin items.
    ''' Each built-in sub-menu has its own permission check.
    ''' </summary>
    Private Function BuildObjectSettingsContextMenuCategory(Optional groupId As Int32 = 0) As List(Of IContextMenuItem)
        Dim objectSettingsContextMenuItems As New List(Of IContextMenuItem)
        ' Settings apply to an existing group only.
        If groupId <= 0 Then Return objectSettingsContextMenuItems

        Dim targetedObject = New TargetedObject(groupId, EvvaLin.Interfaces.ManagedType.tGroup)

        ' One permission, edit-schedule, unlocks both the template and the schedule entries under
        ' "Edit".
        If g_Permissions.SystemAccess(UserPermissions.EditSchedule) Then
            Dim editContextMenuItem = New ContextMenuItem(LocalizationService.GetString("Global", "Edit"))
            editContextMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Template"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.TemplatesOpenCommandGuid), targetedObject), False)
            editContextMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Schedule"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.SchedulesOpenCommandGuid), targetedObject), False)
            objectSettingsContextMenuItems.Add(editContextMenuItem)
        End If

        ' Maintenance mode is checked per group, so the same user can see it for one group and not
        ' another. Both "Set" and "Clear All" appear together.
        If g_Permissions.GroupAccess(ComputerPermissions.CanPlaceInMaintenance, groupId) Then
            Dim maintenanceContextMenuItem = New ContextMenuItem(LocalizationService.GetString("Global", "MaintenanceMode"))
            maintenanceContextMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Set"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.SetMaintenanceModeCommandGuid), targetedObject), False)
            maintenanceContextMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("Maintenance", "ClearAll"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ClearMaintenanceModeCommandGuid), targetedObject), False)
            objectSettingsContextMenuItems.Add(maintenanceContextMenuItem)
        End If

        ' "Send To" needs only the general administrative permission.
        If g_Permissions.SystemAccess(UserPermissions.GeneralAdministrative) Then
            Dim sendToContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "SendTo"))
            ' This item is given a Group model as its target instead of the TargetedObject used by
            ' the other items here.
            sendToContextMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Group"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.SendToGroup), New EvvaLin.Models.Group With {.Id = groupId.ToString}), False)
            objectSettingsContextMenuItems.Add(sendToContextMenuItem)
        End If

        ' Plugins go in this block
        Dim group = New EvvaLin.Models.Group With {.Id = groupId.ToString}
        ' Plugin items for the object-settings category are appended after all built-in settings
        ' items.
        Dim pluginItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.tGroup, IxbeDor.Classes.Constants.ClientContextMenuObjectSettingsCategory, group)
        If pluginItems IsNot Nothing AndAlso pluginItems.Count > 0 Then
            objectSettingsContextMenuItems.AddRange(pluginItems)
        End If

        Return objectSettingsContextMenuItems
    End Function

    ''' <summary>
    ''' Builds the final block of the menu, which today holds at most the "Delete" item.
    ''' </summary>
    Private Function BuildObjectCommandsContextMenuCategory(Optional groupId As Int32 = 0) As List(Of IContextMenuItem)
        Dim objectCommandsContextMenuItems As New List(Of IContextMenuItem)
        ' Deleting needs an existing group, so no id means no item.
        If groupId <= 0 Then Return objectCommandsContextMenuItems

        Dim targetedObject = New TargetedObject(groupId, EvvaLin.Interfaces.ManagedType.tGroup)

        ' Delete is gated only by the system delete-group permission, with no per-group check.
        If g_Permissions.SystemAccess(UserPermissions.DeleteGroup) Then
            objectCommandsContextMenuItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Delete"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.GroupDeleteCommandGuid), targetedObject))
        End If

        Return objectCommandsContextMenuItems
    End Function

#End Region

#Region "Command Context Menu Methods"

    ''' <summary>
    ''' Adds the "Inventory" branch, made of thirteen fixed resend and update-config commands and
    ''' then any custom inventory commands. It is attached as a child of the "Commands" parent
    ''' passed in.
    ''' </summary>
    Private Sub AddInventoryCommands(commandsContextMenu As IContextMenuItem, groupId As Int32)
        ' The commands are computer commands, but they target the group, so a single entry acts on
        ' the group as a whole.
        Dim targetedObject = New TargetedObject(groupId, EvvaLin.Interfaces.ManagedType.tGroup)
        Dim inventoryContextMenu = New ContextMenuItem(LocalizationService.GetString("Global", "Inventory"))

        ' Captions come mostly from the ComputerScreen section of the localization data; the
        ' patches caption comes from the RemoteCommand section.
        inventoryContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendEverything"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendEverythingCommandGuid), targetedObject), False)
        inventoryContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendEvents"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendEventsCommandGuid), targetedObject), False)
        inventoryContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendHardware"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendHardwareCommandGuid), targetedObject), False)
        inventoryContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendPrinters"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendPrintersCommandGuid), targetedObject), False)
        inventoryContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendProcesses"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendProcessesCommandGuid), targetedObject), False)
        inventoryContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("RemoteCommand", "ResendPatches"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendPatchesCommandGuid), targetedObject), False)
        inventoryContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendServices"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendServicesCommandGuid), targetedObject), False)
        inventoryContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendStartupList"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendStartupListCommandGuid), targetedObject), False)
        inventoryContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendDiskInfo"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendDiskInfoCommandGuid), targetedObject), False)
        inventoryContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendSoftware"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendSoftwareCommandGuid), targetedObject), False)
        inventoryContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendSystemInfo"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendSystemInfoCommandGuid), targetedObject), False)
        inventoryContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendNetworkInfo"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendNetworkInfoCommandGuid), targetedObject), False)
        inventoryContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UpdateConfig"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerUpdateConfigCommandGuid), targetedObject), False)

        ' Custom commands of the computer-inventory category are appended after a separator, and
        ' only when some exist, so there is no dangling separator.
        Dim customCommands = ContextMenuServiceHelper.GetCustomCommands(CustomCommandCategory.ComputerInventory, _dal)
        If customCommands.Count > 0 Then
            inventoryContextMenu.Children.Add(New ContextMenuSeparator, True)
            inventoryContextMenu.Children.AddRange(customCommands, True)
        End If

        ' The branch is attached even if only the fixed entries exist; it is never empty.
        commandsContextMenu.Children.Add(inventoryContextMenu, False)
    End Sub

    ''' <summary>
    ''' Adds the "System Tools" branch. Windows-update settings and patch deployment sit in their
    ''' own nested sub-menus between flat entries, and custom system-tools commands come last after
    ''' a separator.
    ''' </summary>
    Private Sub AddSystemToolsCommands(commandsContextMenu As IContextMenuItem, groupId As Int32)
        Dim targetedObject = New TargetedObject(groupId, EvvaLin.Interfaces.ManagedType.tGroup)
        Dim systemToolsContextMenu = New ContextMenuItem(LocalizationService.GetString("Global", "SystemTools"))

        systemToolsContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SetWindowsUpdateDefaults"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerSetWindowsUpdateDefaultsCommandGuid), targetedObject), False)

        ' Nested sub-menu of seven Windows-update actions. It is attached to System Tools as a
        ' single child, so it shows as a cascading item.
        Dim windowsUpdateSettingsItem = New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "WindowsUpdateSettings"))
        windowsUpdateSettingsItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DisableUserAccessToWindowsUpdate"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerDisableAccessToWindowsUpdateCommandGuid), targetedObject), False)
        windowsUpdateSettingsItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "EnableUserAccessToWindowsUpdate"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerEnableAccessToWindowsUpdateCommandGuid), targetedObject), False)
        windowsUpdateSettingsItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ForceWindowsUpdateToRun"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerForceWindowsUpdateToRunCommandGuid), targetedObject), False)
        windowsUpdateSettingsItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SetWSUSServerAddress"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerSetWsusServerAddressCommandGuid), targetedObject), False)
        windowsUpdateSettingsItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SetWindowsUpdateForEvvaLinOnly"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerSetWindowsUpdateForEvvaLinOnlyCommandGuid), targetedObject), False)
        windowsUpdateSettingsItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DisableWindowsUpdate"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerDisableWindowsUpdateCommandGuid), targetedObject), False)
        windowsUpdateSettingsItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "InstallTheWindowsUpdateAgent"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerInstallWindowsUpdateAgentCommandGuid), targetedObject), False)
        systemToolsContextMenu.Children.Add(windowsUpdateSettingsItem, False)

        systemToolsContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ReattemptFailedPatches"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerReattemptFailedPatchesCommandGuid), targetedObject), False)

        ' Nested sub-menu with two patch-deployment choices: all security patches or approved
        ' patches.
        Dim deployPatchesContextMenu = New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DeployPatches"))
        deployPatchesContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DeployAllSecurityPatches"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerDeployAllSecurityPatchesCommandGuid), targetedObject), False)
        deployPatchesContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DeployApprovedPatches"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerDeployApprovedPatchesCommandGuid), targetedObject), False)
        systemToolsContextMenu.Children.Add(deployPatchesContextMenu, False)

        systemToolsContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "FullSystemVirusScan"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerFullSystemVirusScanCommandGuid), targetedObject), False)
        systemToolsContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UpdateVirusDefs"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerUpdateVirusDefsCommandGuid), targetedObject), False)

        ' Custom commands of the computer system-tools category follow the fixed virus-scan
        ' entries.
        Dim customCommands = ContextMenuServiceHelper.GetCustomCommands(CustomCommandCategory.ComputerSystemTools, _dal)
        If customCommands.Count > 0 Then
            systemToolsContextMenu.Children.Add(New ContextMenuSeparator, True)
            systemToolsContextMenu.Children.AddRange(customCommands, True)
        End If

        commandsContextMenu.Children.Add(systemToolsContextMenu, False)
    End Sub

    ''' <summary>
    ''' Adds the "File" branch: one fixed disk-cleanup entry plus any custom commands of the
    ''' computer-files category, placed after a separator.
    ''' </summary>
    Private Sub AddFileCommands(commandsContextMenu As IContextMenuItem, groupId As Int32)
        Dim targetedObject = New TargetedObject(groupId, EvvaLin.Interfaces.ManagedType.tGroup)
        Dim fileContextMenu = New ContextMenuItem(LocalizationService.GetString("Global", "File"))

        fileContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DiskCleanup"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerDiskCleanupCommandGuid), targetedObject), False)

        Dim customCommands = ContextMenuServiceHelper.GetCustomCommands(CustomCommandCategory.ComputerFiles, _dal)
        If customCommands.Count > 0 Then
            fileContextMenu.Children.Add(New ContextMenuSeparator, True)
            fileContextMenu.Children.AddRange(customCommands, True)
        End If

        commandsContextMenu.Children.Add(fileContextMenu, False)
    End Sub

    ''' <summary>
    ''' Adds the shutdown branch with eight fixed power and reboot entries. Its parent caption comes
    ''' from the RemoteCommand section while its entries come from ComputerScreen.
    ''' </summary>
    Private Sub AddShutdownCommands(commandsContextMenu As IContextMenuItem, groupId As Int32)
        Dim targetedObject = New TargetedObject(groupId, EvvaLin.Interfaces.ManagedType.tGroup)
        Dim shutdownContextMenu = New ContextMenuItem(LocalizationService.GetString("RemoteCommand", "Shutdown"))

        shutdownContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Hibernate"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerHibernateCommandGuid), targetedObject), False)
        shutdownContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Logoff"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerLogoffCommandGuid), targetedObject), False)
        shutdownContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Reboot"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerRebootCommandGuid), targetedObject), False)
        shutdownContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "RebootToSafeMode"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerRebootToSafemodeCommandGuid), targetedObject), False)
        shutdownContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "RebootToSafeModeCommandPrompt"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerRebootToSafemodeCommandPromptCommandGuid), targetedObject), False)
        shutdownContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "LastKnownGood"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerRebootToLastKnownGoodCommandGuid), targetedObject), False)
        shutdownContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Suspend"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerSuspendCommandGuid), targetedObject), False)
        shutdownContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Shutdown"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerShutdownCommandGuid), targetedObject), False)

        ' Custom commands of the computer shutdown category go after a separator at the end of the
        ' shutdown list.
        Dim customCommands = ContextMenuServiceHelper.GetCustomCommands(CustomCommandCategory.ComputerShutDown, _dal)
        If customCommands.Count > 0 Then
            shutdownContextMenu.Children.Add(New ContextMenuSeparator, True)
            shutdownContextMenu.Children.AddRange(customCommands, True)
        End If

        commandsContextMenu.Children.Add(shutdownContextMenu, False)
    End Sub

    ''' <summary>
    ''' Adds the "Remote Agent" branch with six fixed entries. Unlike the other branches it loads no
    ''' custom commands.
    ''' </summary>
    Private Sub AddRemoteAgentCommands(commandsContextMenu As IContextMenuItem, groupId As Int32)
        Dim targetedObject = New TargetedObject(groupId, EvvaLin.Interfaces.ManagedType.tGroup)
        Dim remoteAgentContextMenu = New ContextMenuItem(LocalizationService.GetString("Global", "RemoteAgent"))

        remoteAgentContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ForceRemoteToUpdate"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerForceRemoteAgentUpdateCommandGuid), targetedObject), False)
        remoteAgentContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SendRemoteAgentErrorLog"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerSendRemoteAgentErrorLogCommandGuid), targetedObject), False)
        remoteAgentContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UninstallRemoteAgent"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerUninstallRemoteAgentCommandGuid), targetedObject), False)
        remoteAgentContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "RestartRemoteAgent"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerRestartRemoteAgentCommandGuid), targetedObject), False)
        remoteAgentContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UpdatePlugins"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerUpdatePluginsCommandGuid), targetedObject), False)
        remoteAgentContextMenu.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Tracing"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerTracingCommandGuid), targetedObject), False)

        ' Attached after the shutdown branch, keeping the order set in
        ' BuildSecondaryContextMenuCategory.
        commandsContextMenu.Children.Add(remoteAgentContextMenu, False)
    End Sub

    ''' <summary>
    ''' Adds "Send Message" directly to the Commands parent as a leaf item, not as a sub-menu. It
    ''' appears after the Remote Agent branch and before any custom commands.
    ''' </summary>
    Private Sub AddMessageCommands(commandsContextMenu As IContextMenuItem, groupId As Int32)
        Dim targetedObject = New TargetedObject(groupId, EvvaLin.Interfaces.ManagedType.tGroup)

        ' Unlike the branch parents, this item carries both a command and a target, so selecting
        ' it runs the send-message command for the group.
        Dim sendMessageContextMenu = New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SendMessage"), CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerSendMessageCommandGuid), targetedObject)
        commandsContextMenu.Children.Add(sendMessageContextMenu, False)
    End Sub

#End Region

    ''' <summary>
    ''' Ignores its parameter and shows the shared not-implemented dialog through the global window
    ''' opener.
    ''' </summary>
    Private Sub OpenNotImplimentedDialog(param As Object)
        g_WindowOpener.ShowNotImplementedDialog()
    End Sub

End Class
End Namespace
