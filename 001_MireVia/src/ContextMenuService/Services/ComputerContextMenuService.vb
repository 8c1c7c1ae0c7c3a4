' Builds the right-click menu for one or more computers as a tree of IContextMenuItem objects,
' where each entry is bound to a command looked up by GUID and carries the selected computers as
' its parameter. The public overloads take either a model object or a computer id, turn it into a
' collection of computers, and pass it to a private builder that joins five categories with
' separators. Each category builder checks global permissions, the tunnel configuration, the REST
' data access layer, custom command rows and the plugin cache to decide which entries appear.
' Failures from optional sources are logged and skipped so that the rest of the menu can still be
' built. Folder entries use RelayCommands whose enable callbacks (single selection, open tunnel,
' probe detection, per-client permission) run later against the selection. Several command fields
' are set by field initializers, so objConfig.TunnelManager and the redirector command lookup are
' read when the service is constructed.
Option Strict On
Option Explicit On

Imports IxbeDor
Imports IxbeDor.Interfaces
Imports IxbeDor.Classes
Imports EvvaLin.Interfaces.Localization
Imports MireVia.Commands
Imports MireVia.Commands.Redirectors
Imports EvvaLin.Models
Imports EvvaLin.Cache
Imports MireVia.RemoteConnections
Imports MireVia.ComputerScreen.Classes
Imports EvvaLinCommon

Namespace ContextMenuService.Services
Public Class ComputerContextMenuService
    Implements Interfaces.IContextMenuService

#Region " Members "

    ''' <summary>
    ''' Data access given to the constructor. It is used for the REST computer lookup, script menus,
    ''' the custom command folders, the data-view submenu and the custom menu command wrappers. It
    ''' is assigned only in the constructor and is never null-checked here.
    ''' </summary>
    Private _restDal As IControlCenterDAL
    ''' <summary>
    ''' Localization singleton captured when the instance is created. Every localized header is
    ''' resolved through it by section and key, for example ("Global", "Open").
    ''' </summary>
    Private ReadOnly _localizationService As ILocalizationService = Localization.LocalizationService.Instance
    ''' <summary>
    ''' Source name placed in several log messages so the log entries can be traced back to this
    ''' service.
    ''' </summary>
    Private FileName As String = "ComputerContextMenuService"

    ''' <summary>
    ''' Cache for the redirector command. It is filled lazily by BackingRedirectorCommand and shared
    ''' by every redirector wrapper and by the tunnel-only command.
    ''' </summary>
    Private _backingRedirectorCommand As MireVia.Commands.Redirectors.RunRedirectorCommand

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Instance field initializers (the tunnel-only, probe and single-select commands) have already
    ''' run by the time this body assigns _restDal. None of those initializers reads _restDal.
    ''' </summary>
    Public Sub New(restDal As IControlCenterDAL)
        _restDal = restDal
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Private accessor used by every category builder to reach the localization service.
    ''' </summary>
    Private ReadOnly Property LocalizationService As ILocalizationService
        Get
            Return _localizationService
        End Get
    End Property

    ''' <summary>
    ''' Resolves the redirector command once by GUID and TryCast. If the registered command is not a
    ''' RunRedirectorCommand, the result is Nothing and the lookup is repeated on the next read,
    ''' because the cache test checks for Nothing. The first read happens during construction,
    ''' through the _backingTunnelOnlyCommand initializer.
    ''' </summary>
    Public ReadOnly Property BackingRedirectorCommand As MireVia.Commands.Redirectors.RunRedirectorCommand
        Get
            If _backingRedirectorCommand Is Nothing Then
                _backingRedirectorCommand = TryCast(Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.RunRedirectorCommandGuid), MireVia.Commands.Redirectors.RunRedirectorCommand)
            End If
            Return _backingRedirectorCommand
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Interface entry point that accepts any model. A single Computer is wrapped in a one-item
    ''' list, a computer collection is passed through, and any other value, including Nothing, gives
    ''' an empty menu. Both forwarding calls bind to the private IEnumerable overload, because a
    ''' List is a closer match than Object.
    ''' </summary>
    Public Function BuildContextMenuItems(model As Object) As System.Collections.Generic.List(Of IContextMenuItem) Implements Interfaces.IContextMenuService.BuildContextMenuItems
        If TypeOf model Is Computer Then
            Return BuildContextMenuItems(New List(Of EvvaLin.Models.Computer) From {DirectCast(model, Computer)})
        ElseIf TypeOf model Is IEnumerable(Of EvvaLin.Models.Computer) Then
            Return BuildContextMenuItems(CType(model, IEnumerable(Of EvvaLin.Models.Computer)))
        Else
            Return New List(Of IContextMenuItem)
        End If
    End Function


    ''' <summary>
    ''' Id-based entry point. The fallback computer is built first, so getComputerName runs even
    ''' when the REST call succeeds. Ids of 0 or below, including the default, skip REST and use the
    ''' fallback directly. Example: for id 42, REST is asked for ["42"]; if that throws, the menu is
    ''' built for {Id = "42", ComputerName = database lookup}.
    ''' </summary>
    Public Function BuildContextMenuItems(Optional computerId As Integer = 0) As List(Of IContextMenuItem) Implements Interfaces.IContextMenuService.BuildContextMenuItems
        Dim fallbackComputer = New EvvaLin.Models.Computer With {
                .Id = computerId.ToString(),
                .ComputerName = modDBaseHelper.getComputerName(computerId)}

        If computerId > 0 Then
            Try
                ' Whatever REST returns is used as it is, even an empty collection. Only an
                ' exception leads to the fallback model.
                Return BuildContextMenuItems(_restDal.GetComputersByIds(New List(Of String) From {computerId.ToString()}))
            Catch ex As Exception
                g_Logger.LogEvent(String.Format("Error in {0} performing {1} getting computer from REST. " &
                                                "Reverting to manually built model.", FileName, "BuildContextMenuItems"), EventLogEntryType.Error, 1)
            End Try
        End If
        ' Reached when the id is not positive or the REST call failed. The menu is then built from
        ' a computer that has only an id and a name, so any callback that reads other fields sees
        ' them unset.
        Return BuildContextMenuItems(New List(Of EvvaLin.Models.Computer) From {fallbackComputer})

    End Function

    ''' <summary>
    ''' Joins the primary, secondary, transfer, object-settings and object-command categories in
    ''' that order. A separator follows every category that returned at least one item, so empty
    ''' categories leave no doubled separators.
    ''' </summary>
    Private Function BuildContextMenuItems(computers As IEnumerable(Of EvvaLin.Models.Computer)) As List(Of IContextMenuItem)
        Dim ctxMenuList As New List(Of IContextMenuItem)

        Try
            ' The primary category always has two items, and the secondary always has at least the
            ' Commands and Monitors entries. The list is therefore not empty when Last() is called
            ' below.
            Dim primaryCategory = BuildPrimaryContextMenuCategory(computers)
            ctxMenuList.AddRange(primaryCategory)
            If primaryCategory.Count > 0 Then ctxMenuList.Add(New ContextMenuSeparator)

            Dim secondaryCategory = BuildSecondaryContextMenuCategory(computers)
            ctxMenuList.AddRange(secondaryCategory)
            If secondaryCategory.Count > 0 Then ctxMenuList.Add(New ContextMenuSeparator)

            Dim transferCommandsCategory = BuildTransferCommandsContexttMenuCategory(computers)
            ctxMenuList.AddRange(transferCommandsCategory)
            If transferCommandsCategory.Count > 0 Then ctxMenuList.Add(New ContextMenuSeparator)

            Dim objectSettingsCategory = BuildObjectSettingsContextMenuCategory(computers)
            ctxMenuList.AddRange(objectSettingsCategory)
            If objectSettingsCategory.Count > 0 Then ctxMenuList.Add(New ContextMenuSeparator)

            Dim objectCommandsCategory = BuildObjectCommandsContextMenuCategory(computers)
            ctxMenuList.AddRange(objectCommandsCategory)
            ' Removes the trailing separator left when the object-commands category is empty.
            ' Example: a user without Retire permission ends with [..., settings items,
            ' separator], and that separator is dropped. With Retire, the last item is the Retire
            ' entry and nothing is removed.
            If TypeOf ctxMenuList.Last() Is ContextMenuSeparator Then
                ' Removes the first entry that IndexOf finds equal to the last item, rather than
                ' simply removing the entry at position Count - 1.
                ctxMenuList.RemoveAt(ctxMenuList.IndexOf(ctxMenuList.Last))
            End If
        Catch ex As Exception
            ' An exception in any category builder stops the remaining categories. The items
            ' collected so far are returned, so the user gets a partial menu instead of none.
            g_Logger.LogEvent($"Error building Computer Context Menu. Message: {ex.Message}", EventLogEntryType.Error, 1)
            Return ctxMenuList
        End Try

        Return ctxMenuList
    End Function

    ''' <summary>
    ''' Always returns Open and Open in New Window, with no permission check made here. The second
    ''' header is a fixed literal and is not localized.
    ''' </summary>
    Private Function BuildPrimaryContextMenuCategory(computers As IEnumerable(Of EvvaLin.Models.Computer)) As List(Of IContextMenuItem)

        Return New List(Of IContextMenuItem) From {
            New ContextMenuItem(LocalizationService.GetString("Global", "Open"),
                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerOpenCommandGuid),
                                computers),
            New ContextMenuItem("Open in New Window",
                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerOpenInNewWindowCommandGuid),
                                computers)}

    End Function


    ''' <summary>
    ''' Builds the Commands submenu from eight fixed folders or items followed by custom menu
    ''' commands. After it come the optional Scripts, Redirectors and Create Ticket entries, then
    ''' Monitors, the data-view folder and plugin items, in that order.
    ''' </summary>
    Private Function BuildSecondaryContextMenuCategory(computers As IEnumerable(Of EvvaLin.Models.Computer)) As List(Of IContextMenuItem)
        Dim secondaryMenuList As New List(Of IContextMenuItem)
        Dim commandsMenuItem As New ContextMenuItem(LocalizationService.GetString("Global", "Commands"))

        ' Change notification is suppressed while the Commands children are added in bulk and
        ' restored below. The try/catch around the custom items makes sure the reset line is still
        ' reached when they fail.
        commandsMenuItem.Children.SuppressCollectionChanged = True
        commandsMenuItem.Children.Add(GetInventoryCommandFolder(computers))
        commandsMenuItem.Children.Add(GetSystemToolsCommandFolder(computers))
        commandsMenuItem.Children.Add(GetFileCommandFolder(computers))
        commandsMenuItem.Children.Add(GetNetworkCommandFolder(computers))
        commandsMenuItem.Children.Add(GetShutdownCommandFolder(computers))
        commandsMenuItem.Children.Add(GetRemoteAgentCommandFolder(computers))
        commandsMenuItem.Children.Add(GetSendMessageCommand(computers))
        commandsMenuItem.Children.Add(GetProbeCommandFolder(computers))

        Try
            ' If custom menu rows fail, for example because a malformed GUID makes Guid.Parse
            ' throw, the error is logged and all custom items are left out. The fixed subfolders
            ' that were already added stay in the menu.
            Dim customItems = GetCustomMenuCommands(computers)
            If customItems IsNot Nothing AndAlso customItems.Count > 0 Then
                commandsMenuItem.Children.AddRange(customItems)
            End If
        Catch ex As Exception
            g_Logger.LogEvent($"Error in {FileName} performing {NameOf(BuildSecondaryContextMenuCategory)} while getting custom menu items. Message: {ex.Message}", EventLogEntryType.Error, 1)

        End Try

        commandsMenuItem.Children.SuppressCollectionChanged = False

        secondaryMenuList.Add(commandsMenuItem)

        ' The Scripts entry appears only for users with the Scripting system permission.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Scripting) Then

            ' Computer ids arrive as strings and are converted with Convert.ToInt32 inside a
            ' deferred Select, so the conversion happens when the helper enumerates them. This try
            ' block does not cover the call; an exception from it is handled by the top-level
            ' builder.
            Dim scriptContextItems = ContextMenuServiceHelper.GetScriptContextMenus(_restDal, computers.Select(Function(transform) Convert.ToInt32(transform.Id)), EvvaLin.Interfaces.ManagedType.Computer, True)
            If scriptContextItems.Count > 0 Then
                ' The Scripts folder uses the shared ScriptsDummyCommand, whose CanExecute
                ' requires RunScript permission on every selected computer.
                Dim scriptsMenuItem As IContextMenuItem = New ContextMenuItem(LocalizationService.GetString("Global", "Scripts"), ScriptsDummyCommand)
                scriptsMenuItem.Children.AddRange(scriptContextItems)
                secondaryMenuList.Add(scriptsMenuItem)
            Else
                ' When there are no scripts, a Scripts entry is still added, but its CanExecute
                ' always returns False.
                secondaryMenuList.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Scripts"), New RelayCommand(AddressOf DoNothing, Function(p) False)))
            End If
        End If

        ' Redirectors need the config, its tunnel manager and the redirector list all to be
        ' present. SetTunnelEnabledCommputers is called before the folder is built.
        If objConfig IsNot Nothing AndAlso objConfig.TunnelManager IsNot Nothing AndAlso objConfig.TunnelManager.Redirectors IsNot Nothing Then
            objConfig.TunnelManager.SetTunnelEnabledCommputers()
            secondaryMenuList.Add(GetRedirectorsFolder(computers))
        End If

        ' Create Ticket requires the EditTickets system permission.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditTickets) Then
            secondaryMenuList.Add(New ContextMenuItem(LocalizationService.GetString("Global", "CreateTicket"),
                                                      Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.CreateNewTicketCommandGuid),
                                                      computers))
        End If

        ' Monitors is always added. Whether it is enabled is decided by its own command, which
        ' allows only a single selection.
        secondaryMenuList.Add(GetMonitorFolder(computers))

        ' The data-view submenu is added when the user has either the Reporting or the ScratchPad
        ' permission.
        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Reporting) OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScratchPad) Then
            secondaryMenuList.Add(ContextMenuServiceHelper.GetDataViewFolderSubMenu(computers, _restDal, LocalizationService))
        End If

        Try
            ' Adds plugin entries registered in the cache for computers in the secondary category.
            ' Failures are logged and the rest of the category is kept.
            Dim pluginItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Computer, IxbeDor.Classes.Constants.ClientContextMenuSecondaryCategory, computers)
            If pluginItems IsNot Nothing AndAlso pluginItems.Count > 0 Then
                secondaryMenuList.AddRange(pluginItems)
            End If
        Catch ex As Exception
            g_Logger.LogEvent($"Error in {FileName} performing {NameOf(BuildSecondaryContextMenuCategory)} while getting plugin menu items. Message: {ex.Message}", EventLogEntryType.Error, 1)
        End Try

        Return secondaryMenuList

    End Function

    ''' <summary>
    ''' Builds the Send To submenu, which is kept only if it has at least one child. Example:
    ''' Inventory plus Groups without ViewLocation gives Send To with Group only. Without Inventory,
    ''' only plugin items can appear, and if there are none the caller adds no separator.
    ''' </summary>
    Private Function BuildTransferCommandsContexttMenuCategory(computers As IEnumerable(Of EvvaLin.Models.Computer)) As List(Of IContextMenuItem)
        Dim transferCommandsCategory As New List(Of IContextMenuItem)
        Dim transferFileMenuItem As New ContextMenuItem(LocalizationService.GetString("ContextMenu", "SendTo"))

        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Inventory) Then
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Groups) Then
                transferFileMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Group"),
                                                                      Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.SendToGroup),
                                                                      computers))
            End If

            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewLocation) Then
                transferFileMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Location"),
                                                                      Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.SendToLocation),
                                                                      computers))
                ' This submenu is reserved for commands. Do not attempt to add anything other than a transfer command to this submenu.
            End If

        End If

        If transferFileMenuItem.Children.Count > 0 Then
            transferCommandsCategory.Add(transferFileMenuItem)
        End If

        Try
            Dim pluginItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Computer, IxbeDor.Classes.Constants.ClientContextMenuTransferCommandCategory, computers)
            If pluginItems IsNot Nothing AndAlso pluginItems.Count > 0 Then
                transferCommandsCategory.AddRange(pluginItems)
            End If
        Catch ex As Exception
            g_Logger.LogEvent($"Error in {FileName} performing {NameOf(BuildTransferCommandsContexttMenuCategory)} while getting plugin menu items. Message: {ex.Message}", EventLogEntryType.Error, 1)
        End Try

        Return transferCommandsCategory

    End Function

    ''' <summary>
    ''' Edit Configuration and the Maintenance Mode folder are always added, followed by any plugin
    ''' settings entries from the cache.
    ''' </summary>
    Private Function BuildObjectSettingsContextMenuCategory(computers As IEnumerable(Of EvvaLin.Models.Computer)) As List(Of IContextMenuItem)
        Dim objectSettingsCategory As New List(Of IContextMenuItem)

        objectSettingsCategory.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "EditConfiguration"),
                                                       Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerOpenEditConfigWindowCommandGuid),
                                                       computers))

        ' The folder's command comes from MaintenanceModeFolderCommand, which builds a new
        ' RelayCommand on each read. That command checks maintenance permission for each client
        ' across the selection.
        Dim maintenanceFolder = New ContextMenuItem(LocalizationService.GetString("Global", "MaintenanceMode"), MaintenanceModeFolderCommand, computers)
        maintenanceFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Set"),
                                           Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.SetMaintenanceModeCommandGuid),
                                           computers))
        maintenanceFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("Maintenance", "ClearAll"),
                                   Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ClearMaintenanceModeCommandGuid),
                                   computers))
        objectSettingsCategory.Add(maintenanceFolder)

        Try
            Dim pluginItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Computer, IxbeDor.Classes.Constants.ClientContextMenuObjectSettingsCategory, computers)
            If pluginItems IsNot Nothing AndAlso pluginItems.Count > 0 Then
                objectSettingsCategory.AddRange(pluginItems)
            End If
        Catch ex As Exception
            g_Logger.LogEvent($"Error in {FileName} performing {NameOf(BuildObjectSettingsContextMenuCategory)} while getting plugin menu items. Message: {ex.Message}", EventLogEntryType.Error, 1)
        End Try

        Return objectSettingsCategory

    End Function

    ''' <summary>
    ''' Contains only Retire, and only when the user has the Retire permission. When this list is
    ''' empty, the top-level builder removes the trailing separator.
    ''' </summary>
    Private Function BuildObjectCommandsContextMenuCategory(computers As IEnumerable(Of EvvaLin.Models.Computer)) As List(Of IContextMenuItem)
        Dim objectCommandsCategory As New List(Of IContextMenuItem)

        If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Retire) Then
            objectCommandsCategory.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "Retire"),
                                                           Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerRetireCommandGuid),
                                                           computers))
        End If

        Return objectCommandsCategory

    End Function

    ''' <summary>
    ''' Adds thirteen fixed resend/update inventory commands while notification is suppressed. It
    ''' then adds any Inventory-category custom commands, placed after a separator that appears only
    ''' when custom commands exist.
    ''' </summary>
    Private Function GetInventoryCommandFolder(computers As IEnumerable(Of EvvaLin.Models.Computer)) As IContextMenuItem

        Dim inventoryCommandFolder As New ContextMenuItem(LocalizationService.GetString("Global", "Inventory"))
        inventoryCommandFolder.Children.SuppressCollectionChanged = True

        inventoryCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendEverything"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendEverythingCommandGuid),
                                                                computers), False)

        inventoryCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendEvents"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendEventsCommandGuid),
                                                                computers), False)

        inventoryCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendHardware"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendHardwareCommandGuid),
                                                                computers), False)

        inventoryCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendPrinters"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendPrintersCommandGuid),
                                                                computers), False)

        inventoryCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendProcesses"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendProcessesCommandGuid),
                                                                computers), False)

        inventoryCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("RemoteCommand", "ResendPatches"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendPatchesCommandGuid),
                                                                computers), False)

        inventoryCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendServices"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendServicesCommandGuid),
                                                                computers), False)

        inventoryCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendStartupList"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendStartupListCommandGuid),
                                                                computers), False)

        inventoryCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendDiskInfo"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendDiskInfoCommandGuid),
                                                                computers), False)

        inventoryCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendSoftware"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendSoftwareCommandGuid),
                                                                computers), False)

        inventoryCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendSystemInfo"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendSystemInfoCommandGuid),
                                                                computers), False)

        inventoryCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendNetworkInfo"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResendNetworkInfoCommandGuid),
                                                                computers), False)

        inventoryCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UpdateConfig"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerUpdateConfigCommandGuid),
                                                                computers), False)

        ' Custom commands are fetched through _restDal for each folder on every menu build.
        ' Nothing in this method catches a failure; the top-level builder logs it and returns only
        ' the primary category and its separator.
        Dim customCommands = ContextMenuServiceHelper.GetCustomCommands(ManagedEnums.CustomCommandCategory.Inventory, _restDal)
        If customCommands.Count > 0 Then
            inventoryCommandFolder.Children.Add(New ContextMenuSeparator(), True)
            inventoryCommandFolder.Children.AddRange(customCommands, True)
        End If

        inventoryCommandFolder.Children.SuppressCollectionChanged = False

        Return inventoryCommandFolder

    End Function

    ''' <summary>
    ''' Fills the Windows Update settings and Deploy Patches subfolders first, then places them into
    ''' separator-delimited groups: explorer and registry, update defaults plus settings, reattempt
    ''' plus deploy, then scheduling and virus tasks. System_Tools custom commands come last.
    ''' </summary>
    Private Function GetSystemToolsCommandFolder(computers As IEnumerable(Of EvvaLin.Models.Computer)) As IContextMenuItem

        Dim systemToolsCommandFolder As New ContextMenuItem(LocalizationService.GetString("Global", "SystemTools"))
        systemToolsCommandFolder.Children.SuppressCollectionChanged = True

        Dim windowsUpdateSettingsFolder As New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "WindowsUpdateSettings"))
        Dim deployPatchesFolder As New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DeployPatches"))

        ' Each nested collection is suppressed separately, because its items are added before and
        ' after it is attached to the parent.
        windowsUpdateSettingsFolder.Children.SuppressCollectionChanged = True
        deployPatchesFolder.Children.SuppressCollectionChanged = True

        windowsUpdateSettingsFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DisableUserAccessToWindowsUpdate"),
                                                                     Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerDisableAccessToWindowsUpdateCommandGuid),
                                                                     computers), False)

        windowsUpdateSettingsFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "EnableUserAccessToWindowsUpdate"),
                                                                     Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerEnableAccessToWindowsUpdateCommandGuid),
                                                                     computers), False)

        windowsUpdateSettingsFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ForceWindowsUpdateToRun"),
                                                                     Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerForceWindowsUpdateToRunCommandGuid),
                                                                     computers), False)

        windowsUpdateSettingsFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SetWSUSServerAddress"),
                                                                     Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerSetWsusServerAddressCommandGuid),
                                                                     computers), False)

        windowsUpdateSettingsFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SetWindowsUpdateForEvvaLinOnly"),
                                                                     Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerSetWindowsUpdateForEvvaLinOnlyCommandGuid),
                                                                     computers), False)

        windowsUpdateSettingsFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DisableWindowsUpdate"),
                                                                     Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerDisableWindowsUpdateCommandGuid),
                                                                     computers), False)

        windowsUpdateSettingsFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "InstallTheWindowsUpdateAgent"),
                                                                     Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerInstallWindowsUpdateAgentCommandGuid),
                                                                     computers), False)

        deployPatchesFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DeployAllSecurityPatches"),
                                                             Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerDeployAllSecurityPatchesCommandGuid),
                                                             computers), False)

        deployPatchesFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DeployApprovedPatches"),
                                                             Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerDeployApprovedPatchesCommandGuid),
                                                             computers), False)

        systemToolsCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "OpenFileExplorer"),
                                                                  Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerOpenFileManagerCommandGuid),
                                                                  computers), False)

        systemToolsCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "OpenRegistryEditor"),
                                                                  Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerOpenRegistryEditorCommandGuid),
                                                                  computers), False)

        ' Separator between the explorer/registry group and the Windows Update group.
        systemToolsCommandFolder.Children.Add(New ContextMenuSeparator(), False)

        systemToolsCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SetWindowsUpdateDefaults"),
                                                                  Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerSetWindowsUpdateDefaultsCommandGuid),
                                                                  computers), False)

        systemToolsCommandFolder.Children.Add(windowsUpdateSettingsFolder, False)

        ' Separator between the update-settings group and the patch-handling group.
        systemToolsCommandFolder.Children.Add(New ContextMenuSeparator(), False)

        systemToolsCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ReattemptFailedPatches"),
                                                                  Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerReattemptFailedPatchesCommandGuid),
                                                                  computers), False)

        systemToolsCommandFolder.Children.Add(deployPatchesFolder, False)

        ' Separator before the scheduling and virus-scan group.
        systemToolsCommandFolder.Children.Add(New ContextMenuSeparator(), False)

        systemToolsCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ScheduleTask"),
                                                                  Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerScheduleTaskCommandGuid),
                                                                  computers), False)

        systemToolsCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "FullSystemVirusScan"),
                                                                  Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerFullSystemVirusScanCommandGuid),
                                                                  computers), False)

        systemToolsCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UpdateVirusDefs"),
                                                                  Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerUpdateVirusDefsCommandGuid),
                                                                  computers), False)

        ' System_Tools custom commands are added after a separator, only when at least one exists.
        Dim customCommands = ContextMenuServiceHelper.GetCustomCommands(ManagedEnums.CustomCommandCategory.System_Tools, _restDal)
        If customCommands.Count > 0 Then
            systemToolsCommandFolder.Children.Add(New ContextMenuSeparator(), True)
            systemToolsCommandFolder.Children.AddRange(customCommands, True)
        End If

        ' Notification is restored on all three collections only after the whole tree is built,
        ' including the nested folders already attached to the parent.
        deployPatchesFolder.Children.SuppressCollectionChanged = False
        windowsUpdateSettingsFolder.Children.SuppressCollectionChanged = False
        systemToolsCommandFolder.Children.SuppressCollectionChanged = False

        Return systemToolsCommandFolder

    End Function

    ''' <summary>
    ''' Builds the File folder. Its Open File Explorer entry uses the same GUID as the System Tools
    ''' entry, so both run the same command. File_Commands custom commands are added last.
    ''' </summary>
    Private Function GetFileCommandFolder(computers As IEnumerable(Of EvvaLin.Models.Computer)) As IContextMenuItem

        Dim manageFilesFolder As New ContextMenuItem(LocalizationService.GetString("Global", "File"))
        manageFilesFolder.Children.SuppressCollectionChanged = True

        manageFilesFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DownloadFileFromElnoLin"),
                                                           Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerDownloadFileFromElnoLinCommandGuid),
                                                           computers), False)

        manageFilesFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DownloadFileFromAddress"),
                                                           Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerDownloadFileFromAddressCommandGuid),
                                                           computers), False)

        manageFilesFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "FindAFile"),
                                                           Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerFindFileCommandGuid),
                                                           computers), False)

        manageFilesFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DiskCleanup"),
                                                           Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerDiskCleanupCommandGuid),
                                                           computers), False)

        manageFilesFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "OpenFileExplorer"),
                                                           Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerOpenFileManagerCommandGuid),
                                                           computers), False)

        Dim customCommands = ContextMenuServiceHelper.GetCustomCommands(ManagedEnums.CustomCommandCategory.File_Commands, _restDal)
        If customCommands.Count > 0 Then
            manageFilesFolder.Children.Add(New ContextMenuSeparator(), True)
            manageFilesFolder.Children.AddRange(customCommands, True)
        End If

        manageFilesFolder.Children.SuppressCollectionChanged = False

        Return manageFilesFolder

    End Function

    ''' <summary>
    ''' Builds the Network folder with eight fixed diagnostic and network commands, then
    ''' Network-category custom commands after a separator when any exist.
    ''' </summary>
    Private Function GetNetworkCommandFolder(computers As IEnumerable(Of EvvaLin.Models.Computer)) As IContextMenuItem

        Dim networkCommandFolder As New ContextMenuItem(LocalizationService.GetString("Global", "Network"))
        networkCommandFolder.Children.SuppressCollectionChanged = True

        networkCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "IpConfig"),
                                                              Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerIPConfigCommandGuid),
                                                              computers), False)

        networkCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "IpRenew"),
                                                              Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerIPRenewCommandGuid),
                                                              computers), False)

        networkCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "QuickPing"),
                                                              Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerQuickPingCommandCommandGuid),
                                                              computers), False)

        networkCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResolveHostnameDNS"),
                                                              Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerResolveHostnameCommandGuid),
                                                              computers), False)

        networkCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ScanForHosts"),
                                                              Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerScanForHostsCommandGuid),
                                                              computers), False)

        networkCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "PortScan"),
                                                              Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerPortScanCommandGuid),
                                                              computers), False)

        networkCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "StartSniffer"),
                                                              Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerStartSnifferCommandGuid),
                                                              computers), False)

        networkCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "WakeOnLANPacket"),
                                                              Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerWakeOnLANPacketCommandGuid),
                                                              computers), False)

        Dim customCommands = ContextMenuServiceHelper.GetCustomCommands(ManagedEnums.CustomCommandCategory.Network, _restDal)
        If customCommands.Count > 0 Then
            networkCommandFolder.Children.Add(New ContextMenuSeparator(), True)
            networkCommandFolder.Children.AddRange(customCommands, True)
        End If

        networkCommandFolder.Children.SuppressCollectionChanged = False

        Return networkCommandFolder

    End Function

    ''' <summary>
    ''' Builds the power-state folder, whose header comes from the RemoteCommand section, with eight
    ''' fixed commands. Shutdown-category custom commands follow a separator.
    ''' </summary>
    Private Function GetShutdownCommandFolder(computers As IEnumerable(Of EvvaLin.Models.Computer)) As IContextMenuItem

        Dim shutdownRadminFolder As New ContextMenuItem(LocalizationService.GetString("RemoteCommand", "Shutdown"))
        shutdownRadminFolder.Children.SuppressCollectionChanged = True

        shutdownRadminFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Hibernate"),
                                                            Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerHibernateCommandGuid),
                                                            computers), False)

        shutdownRadminFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Logoff"),
                                                            Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerLogoffCommandGuid),
                                                            computers), False)

        shutdownRadminFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Reboot"),
                                                            Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerRebootCommandGuid),
                                                            computers), False)

        shutdownRadminFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "RebootToSafeMode"),
                                                            Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerRebootToSafemodeCommandGuid),
                                                            computers), False)

        shutdownRadminFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "RebootToSafeModeCommandPrompt"),
                                                            Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerRebootToSafemodeCommandPromptCommandGuid),
                                                            computers), False)

        shutdownRadminFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "LastKnownGood"),
                                                            Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerRebootToLastKnownGoodCommandGuid),
                                                            computers), False)

        shutdownRadminFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Suspend"),
                                                            Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerSuspendCommandGuid),
                                                            computers), False)

        shutdownRadminFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Shutdown"),
                                                            Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerShutdownCommandGuid),
                                                            computers), False)

        Dim customCommands = ContextMenuServiceHelper.GetCustomCommands(ManagedEnums.CustomCommandCategory.Shutdown, _restDal)
        If customCommands.Count > 0 Then
            shutdownRadminFolder.Children.Add(New ContextMenuSeparator(), True)
            shutdownRadminFolder.Children.AddRange(customCommands, True)
        End If

        shutdownRadminFolder.Children.SuppressCollectionChanged = False

        Return shutdownRadminFolder

    End Function

    ''' <summary>
    ''' Builds the remote agent folder from six fixed commands. Unlike the other command folders, it
    ''' adds no custom-command category.
    ''' </summary>
    Private Function GetRemoteAgentCommandFolder(computers As IEnumerable(Of EvvaLin.Models.Computer)) As IContextMenuItem

        Dim remoteAgentCommandFolder As New ContextMenuItem(LocalizationService.GetString("Global", "RemoteAgent"))
        remoteAgentCommandFolder.Children.SuppressCollectionChanged = True

        remoteAgentCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ForceRemoteToUpdate"),
                                                                  Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerForceRemoteAgentUpdateCommandGuid),
                                                                  computers), False)

        remoteAgentCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SendRemoteAgentErrorLog"),
                                                                  Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerSendRemoteAgentErrorLogCommandGuid),
                                                                  computers), False)

        remoteAgentCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UninstallRemoteAgent"),
                                                                  Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerUninstallRemoteAgentCommandGuid),
                                                                  computers), False)

        remoteAgentCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "RestartRemoteAgent"),
                                                                  Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerRestartRemoteAgentCommandGuid),
                                                                  computers), False)

        remoteAgentCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UpdatePlugins"),
                                                                  Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerUpdatePluginsCommandGuid),
                                                                  computers), False)

        remoteAgentCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Tracing"),
                                                                  Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerTracingCommandGuid),
                                                                  computers), False)

        remoteAgentCommandFolder.Children.SuppressCollectionChanged = False

        Return remoteAgentCommandFolder

    End Function

    ''' <summary>
    ''' Returns a single command item instead of a folder. It is placed among the folders of the
    ''' Commands submenu.
    ''' </summary>
    Private Function GetSendMessageCommand(computers As IEnumerable(Of EvvaLin.Models.Computer)) As IContextMenuItem
        Return New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SendMessage"),
                                   Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ComputerSendMessageCommandGuid),
                                   computers)
    End Function

    ''' <summary>
    ''' The folder's ProbeMenuCommand enables it only for a single selection, with probe detection
    ''' as its further check. The first seven children are added before suppression is turned on and
    ''' the last four after, so only the latter are added while suppressed.
    ''' </summary>
    Private Function GetProbeCommandFolder(computers As IEnumerable(Of EvvaLin.Models.Computer)) As IContextMenuItem

        Dim networkProbeCommandFolder As New ContextMenuItem(LocalizationService.GetString("Global", "Probe"), ProbeMenuCommand, computers)
        networkProbeCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("NetworkProbeCommand", "FasTalk"), Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ProbeFasTalkCommandGuid), computers), False)
        networkProbeCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("NetworkProbeCommand", "InitiateNetworkScan"), Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ProbeStartNetworkScanCommandGuid), computers), False)
        networkProbeCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("NetworkProbeCommand", "RunDeviceDetection"), Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ProbeRunDeviceDetectionCommandGuid), computers), False)
        networkProbeCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("NetworkProbeCommand", "PushEvvaLin"), Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ProbePushRemoteAgentToPcCommandGuid), computers), False)
        networkProbeCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("NetworkProbeCommand", "RefreshLtSilent"), Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ProbeRefreshPushInstallerCommandGuid), computers), False)
        networkProbeCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("NetworkProbeCommand", "EnableCollection"), Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ProbeEnableCollectionCommandGuid), computers), False)
        networkProbeCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("NetworkProbeCommand", "DisableCollection"), Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ProbeDisableCollectionCommandGuid), computers), False)

        networkProbeCommandFolder.Children.SuppressCollectionChanged = True

        networkProbeCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("NetworkProbeCommand", "PurgeDevices"),
                                                                   Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ProbePurgeDevicesCommandGuid),
                                                                   computers), False)

        networkProbeCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("NetworkProbeCommand", "TraceDump"),
                                                                   Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ProbeTraceDumpCommandGuid),
                                                                   computers), False)

        networkProbeCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("NetworkProbeCommand", "ToggleDebugging"),
                                                                   Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ProbeTracingCommandGuid),
                                                                   computers), False)

        networkProbeCommandFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("NetworkProbeCommand", "RefreshConfig"),
                                                                   Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ProbeRefreshConfigurationCommandGuid),
                                                                   computers), False)

        networkProbeCommandFolder.Children.SuppressCollectionChanged = False

        Return networkProbeCommandFolder

    End Function

    ''' <summary>
    ''' Turns custom menu rows whose MenuLocation is 0 into menu items. Each item has a wrapper
    ''' command built from a view model, the data access and one shared command. The result is
    ''' ordered by header.
    ''' </summary>
    Private Function GetCustomMenuCommands(computers As IEnumerable(Of EvvaLin.Models.Computer)) As IEnumerable(Of IContextMenuItem)

        Dim ctxItems As New List(Of ContextMenuItem)
        ' The Where filter is deferred, so the Count call and the For Each each run the filter
        ' again over the current dictionary values.
        Dim customMenuCommands = ModelDepot.Instance.CustomMenuCommands.Values.Where(Function(r) Convert.ToInt32(r("MenuLocation")) = 0)

        ' A Static local in an instance method is kept per instance. It is initialized on the
        ' first call and reused by later builds. It is resolved through CommandServiceSingleton
        ' rather than GetPermissionCommand, and becomes Nothing if the registered command is of
        ' another type.
        Static localCustomMenuCommandCommand As Commands.CustomMenuCommands.CustomMenuCommandCommand = TryCast(CommandServiceSingleton.Instance.GetCommand(IxbeDor.Classes.Constants.CustomMenuCommandGuid), Commands.CustomMenuCommands.CustomMenuCommandCommand)

        ' Puts a separator first whenever any row matched. That separator is part of the list that
        ' is sorted by header at the end.
        If customMenuCommands.Count > 0 Then ctxItems.Add(New ContextMenuSeparator)

        For Each row As DataRow In customMenuCommands
            ' An empty GUID column becomes Nothing, and any other value must parse, or Guid.Parse
            ' throws. Convert.ToString turns a DBNull into an empty string, but Convert.ToInt32 on
            ' a DBNull MenuID throws.
            Dim customMenuVM As MireVia.Classes.CustomMenus.CustomMenuViewModel = New MireVia.Classes.CustomMenus.CustomMenuViewModel With {
                .Args = Convert.ToString(row("Args")),
                .Filename = Convert.ToString(row("FileName")),
                .Guid = If(String.IsNullOrEmpty(row("GUID").ToString()), Nothing, Guid.Parse(row("GUID").ToString())),
                .Location = ManagedEnums.CustomMenuLocation.ClientContextMenu,
                .MenuID = Convert.ToInt32(row("MenuID")),
                .Name = Convert.ToString(row("Name"))
            }
            ' The header comes from the row's Name, and the wrapper receives this row's view model
            ' together with the shared command instance.
            ctxItems.Add(New ContextMenuItem(customMenuVM.Name, New Commands.CustomMenuCommands.CustomMenuCommandCommandWrapper(customMenuVM, _restDal, localCustomMenuCommandCommand), computers))
        Next

        ' OrderBy is deferred. The sort runs when the caller calls Count and again when it calls
        ' AddRange.
        Return ctxItems _
            .OrderBy(Function(x) x.Header)

    End Function

    ''' <summary>
    ''' The folder's RelayCommand pairs a no-op action with IsSingleSelect, so the folder can
    ''' execute only when exactly one computer is selected.
    ''' </summary>
    Private Function GetMonitorFolder(computers As IEnumerable(Of EvvaLin.Models.Computer)) As IContextMenuItem
        Dim monitorFolder As New ContextMenuItem(LocalizationService.GetString("Global", "Monitors"), New RelayCommand(AddressOf DoNothing, AddressOf IsSingleSelect), computers)

        monitorFolder.Children.SuppressCollectionChanged = True

        monitorFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("frmMain", "ViewMonitors"),
                                                       Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.OpenMonitorsCommandGuid),
                                                       computers), False)

        monitorFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "CreateMonitor"),
                                                       Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.AddCustomMonitorCommandGuid),
                                                       computers), False)

        monitorFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("frmMain", "CreateMonitorViaWizard"),
                                                       Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.OpenMonitorWizardCommandGuid),
                                                       computers), False)


        monitorFolder.Children.SuppressCollectionChanged = False

        Return monitorFolder

    End Function

    ''' <summary>
    ''' The folder is enabled through ShouldRedirectorMenuShow. It holds fixed tunnel tools, Close
    ''' Tunnel, Tunnel Only and a separator, then the configured computer redirectors, grouped into
    ''' subfolders.
    ''' </summary>
    Private Function GetRedirectorsFolder(computers As IEnumerable(Of EvvaLin.Models.Computer)) As IContextMenuItem

        Dim redirectorFolder As New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Redirectors"), New RelayCommand(AddressOf DoNothing, AddressOf ShouldRedirectorMenuShow), computers)

        redirectorFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "ShowLoggedInUsers"),
                                                  Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ShowLoggedInUsersCommandGuid),
                                                  computers))

        ' These subfolders pass no CanExecute and give IsTunnelOpen as the third delegate. Their
        ' gating therefore depends on an existing tunnel for a single selected computer.
        Dim tunnelStatusFolder As New ContextMenuItem(LocalizationService.GetString("ContextMenu", "TunnelStatus"), New RelayCommand(AddressOf DoNothing, Nothing, AddressOf IsTunnelOpen, True), computers)

        tunnelStatusFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "ShowTunnelStatus"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ShowTunnelStatusCommandGuid),
                                                                computers))

        tunnelStatusFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "CopyTunnelStatus"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.CopyTunnelStatusCommandGuid),
                                                                computers))

        tunnelStatusFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "ShowRealTimePing"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.ShowRealTimePingCommandGuid),
                                                                computers))

        redirectorFolder.Children.Add(tunnelStatusFolder)

        Dim bandwidthTestFolder As New ContextMenuItem(LocalizationService.GetString("ContextMenu", "BandwidthTest"), New RelayCommand(AddressOf DoNothing, Nothing, AddressOf IsTunnelOpen, True), computers)

        bandwidthTestFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "StartBandwidthTest"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.StartBandwidthTestCommandGuid),
                                                                computers))

        redirectorFolder.Children.Add(bandwidthTestFolder)

        Dim pingRequestFolder As New ContextMenuItem(LocalizationService.GetString("ContextMenu", "PingRequest"), New RelayCommand(AddressOf DoNothing, Nothing, AddressOf IsTunnelOpen, True), computers)

        pingRequestFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "SendPingRequest"),
                                                                Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.PingRequestCommandGuid),
                                                                computers))

        redirectorFolder.Children.Add(pingRequestFolder)

        Dim tunnelLoggingFolder As New ContextMenuItem(LocalizationService.GetString("ContextMenu", "TunnelLogging"), New RelayCommand(AddressOf DoNothing, Nothing, AddressOf IsTunnelOpen, True), computers)

        tunnelLoggingFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "EnableLogging"),
                                                             Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.EnableTunnelLoggingCommandGuid),
                                                             computers))

        tunnelLoggingFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "EnableVerboseLogging"),
                                                             Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.EnableVerboseTunnelLoggingCommandGuid),
                                                             computers))

        tunnelLoggingFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "DisableLogging"),
                                                             Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.DisableTunnelLoggingCommandGuid),
                                                             computers))

        redirectorFolder.Children.Add(tunnelLoggingFolder)

        redirectorFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "CloseTunnel"),
                                                          Commands.CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.CloseTunnelCommandGuid),
                                                          computers))

        ' Reuses the _tunnelOnlyCommand field, so every menu build shares one command instance
        ' created at construction.
        redirectorFolder.Children.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "TunnelOnly"),
                                                          _tunnelOnlyCommand,
                                                          computers))

        ' Add a separator after commands
        redirectorFolder.Children.Add(New ContextMenuSeparator)

        Try

            ' Only redirectors with Computer = 1 are used, sorted by Group and then by Name, so
            ' entries of the same group arrive one after another. Example: A (no group), then B
            ' and C in group Net, gives A at the top level and a Net folder holding B then C.
            For Each redirector As EvvaLin.Data.Access.Models.Redirector In objConfig.TunnelManager.Redirectors _
                        .Where(Function(type) type.Computer = 1) _
                        .OrderBy(Function(grouping) grouping.Group) _
                        .ThenBy(Function(alphabetize) alphabetize.Name)
                ' Each wrapper holds the shared BackingRedirectorCommand, this redirector's id and
                ' the tunnel manager.
                Dim RedirectItem As ContextMenuItem = New ContextMenuItem(redirector.Name, New Commands.Redirectors.RunRedirectorCommandWrapper(BackingRedirectorCommand, redirector.RedirectorID, objConfig.TunnelManager), computers)

                If String.IsNullOrWhiteSpace(redirector.Group) Then
                    ' Add to top level, we aren't organizing it by group

                    redirectorFolder.Children.Add(RedirectItem)

                Else
                    ' Check if this group has been created yet
                    Dim alreadyCreated As Boolean = False

                    ' Scans every current child by Header, including the fixed entries added
                    ' above, and adds the redirector to the first match.
                    For Each item As IContextMenuItem In redirectorFolder.Children
                        If item.Header = redirector.Group Then
                            ' Added it to already created group
                            alreadyCreated = True
                            item.Children.Add(RedirectItem)
                            Exit For
                        End If
                    Next

                    ' The first redirector of a group creates a plain folder with no command,
                    ' named after the group.
                    If Not alreadyCreated Then
                        ' Need to create the folder and add the redirector to the folder

                        Dim GroupItem As New ContextMenuItem(redirector.Group)
                        GroupItem.Children.Add(RedirectItem)
                        redirectorFolder.Children.Add(GroupItem)

                    End If

                End If

            Next

        Catch ex As Exception
            ' A failure while listing redirectors is logged. The entries added before the failure
            ' are kept, and the folder is still returned.
            g_Logger.LogEvent("Error getting computer redirectors menu in the computer context menu service. Message: " & ex.Message, EventLogEntryType.Error, 1)
        End Try

        Return redirectorFolder

    End Function

    ''' <summary>
    ''' No-op execute action for the folder commands, whose only job is to report whether the folder
    ''' is enabled.
    ''' </summary>
    Private Sub DoNothing(param As Object)
    End Sub

    ''' <summary>
    ''' True only for a computer collection with exactly one element. Any other type, or Nothing,
    ''' gives False.
    ''' </summary>
    Private Function IsSingleSelect(param As Object) As Boolean
        If TypeOf param Is IEnumerable(Of Computer) Then
            Return CType(param, IEnumerable(Of Computer)).Count = 1
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Runs at construction in declaration order. It reads BackingRedirectorCommand, which triggers
    ''' its lookup, and objConfig.TunnelManager once. It must stay above _tunnelOnlyCommand, which
    ''' binds to this instance.
    ''' </summary>
    Private _backingTunnelOnlyCommand As IPermissionCommand = New Commands.Redirectors.RunRedirectorCommandWrapper(BackingRedirectorCommand, -1, objConfig.TunnelManager)

    ''' <summary>
    ''' The AddressOf delegates are bound to the object held in _backingTunnelOnlyCommand when this
    ''' initializer runs. Execute and CanExecute are forwarded to that object, while the extra check
    ''' goes through TunnelOnlyCommandMayExecute.
    ''' </summary>
    Private _tunnelOnlyCommand As IPermissionCommand = New RelayCommand(AddressOf _backingTunnelOnlyCommand.Execute, AddressOf _backingTunnelOnlyCommand.CanExecute, AddressOf TunnelOnlyCommandMayExecute, True)

    ''' <summary>
    ''' Allowed only when IsTunnelOpen is false and the backing command agrees. Example: one
    ''' computer with an open tunnel gives False. With two computers, IsTunnelOpen is False, so the
    ''' result depends on the backing command alone.
    ''' </summary>
    Private Function TunnelOnlyCommandMayExecute(param As Object) As Boolean
        Return (Not IsTunnelOpen(param)) AndAlso _backingTunnelOnlyCommand.MayExecute(param)
    End Function

    ''' <summary>
    ''' Shared property, so one command is used by every instance of the service. Its action does
    ''' nothing; only its CanExecute matters.
    ''' </summary>
    Public Shared ReadOnly Property ScriptsDummyCommand As IPermissionCommand = New RelayCommand(AddressOf ScriptsDummyAction, AddressOf CanScriptsDummyExecute)

    Private Shared Sub ScriptsDummyAction(param As Object)
    End Sub

    ''' <summary>
    ''' Requires RunScript permission on every selected computer. An empty collection gives True,
    ''' because All over no elements is True, and any other parameter type gives False.
    ''' </summary>
    Private Shared Function CanScriptsDummyExecute(param As Object) As Boolean
        If TypeOf param Is IEnumerable(Of Computer) Then
            Return CType(param, IEnumerable(Of Computer)).All(Function(c) g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RunScript, Convert.ToInt32(c.Id)))
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' An explicit IsNetworkProbe value takes priority: True returns at once, and False moves on to
    ''' the next computer. Only when the flag is unset is the probe cache checked, by positive
    ''' numeric id. Example: [False, unset with Id "17" in ProbePCs] returns True. An empty
    ''' selection returns False.
    ''' </summary>
    Private Function ComputersContainsProbe(computers As IEnumerable(Of Computer)) As Boolean
        ' Computed once before the loop. Without the cache, a computer whose flag is unset is
        ' treated as not a probe.
        Dim caching = (objCache IsNot Nothing AndAlso objCache.ProbePCs IsNot Nothing)
        For Each currentComputer As Computer In computers
            If currentComputer.IsNetworkProbe.HasValue Then
                If Not currentComputer.IsNetworkProbe.Value Then
                Else
                    Return True
                End If
            Else
                If caching Then
                    Dim id As Integer = -1
                    If Int32.TryParse(currentComputer.Id, id) AndAlso id >= 1 Then
                        If objCache.ProbePCs.Contains(id) Then
                            ' This SPC is a Probe, account for lack of REST call
                            Return True
                        End If
                    End If
                End If
            End If
        Next
        Return False
    End Function


    ''' <summary>
    ''' Each guard returns False: a parameter that is not a collection, a selection that is not
    ''' exactly one computer, a blank name, or an id that is not a positive integer.
    ''' </summary>
    Private Function IsTunnelOpen(param As Object) As Boolean

        If Not TypeOf param Is IEnumerable(Of EvvaLin.Models.Computer) Then
            Return False
        End If

        Dim computers As IEnumerable(Of EvvaLin.Models.Computer) = CType(param, IEnumerable(Of EvvaLin.Models.Computer))

        If computers.Count <> 1 Then
            Return False
        End If

        Dim selectedComputer As EvvaLin.Models.Computer = computers.First

        If String.IsNullOrWhiteSpace(selectedComputer.ComputerName) Then
            Return False
        End If

        Dim ComputerId As Integer = -1

        If Not Int32.TryParse(selectedComputer.Id, ComputerId) OrElse ComputerId < 1 Then
            Return False
        End If

        ' Builds the tunnel tag from the tunnel id, the current user name, the computer name and
        ' id, then asks the tunnel manager whether a tunnel with that tag exists.
        Return objConfig.TunnelManager.DoesTunnelExist(RemoteConnections.Tunnels.TunnelTools.GetTunnelTag(modTunnels.TunnelID, objConfig.Username, selectedComputer.ComputerName, ComputerId))

    End Function

    ''' <summary>
    ''' Requires a single selection. The client id is taken from the computer's Client when it
    ''' parses to a positive number; otherwise it is looked up from the computer id.
    ''' </summary>
    Private Function ShouldRedirectorMenuShow(param As Object) As Boolean
        If Not IsSingleSelect(param) Then
            Return False
        End If
        Dim clientId As Integer = 0
        Dim selectedComputer = CType(param, IEnumerable(Of EvvaLin.Models.Computer)).First
        If selectedComputer.Client Is Nothing OrElse
            Not Integer.TryParse(selectedComputer.Client.Id, clientId) OrElse
            clientId < 1 Then

            Dim ComputerId As Integer = -1

            If Not Int32.TryParse(selectedComputer.Id, ComputerId) OrElse ComputerId < 1 Then
                Return False
            End If
            ' Whatever the database helper returns for the client is passed on to the permission
            ' check below without further checks.
            clientId = modDBaseHelper.getClientID(ComputerId)
        End If

        ' Both permissions must pass: redirector-menu access for the client and for the computer
        ' itself.
        Return g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.AccessRedirectorMenu, clientId) AndAlso
            g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.AccessRedirectorMenu, Convert.ToInt32(selectedComputer.Id))
    End Function

#End Region

#Region " Menu Commands "

    ''' <summary>
    ''' Created once per instance. It is enabled only for a single selection, and
    ''' ProbeMenuCommandMayExecute adds the probe check.
    ''' </summary>
    Private _probeMenuCommand As IPermissionCommand = New RelayCommand(AddressOf DoNothing, AddressOf IsSingleSelect, AddressOf ProbeMenuCommandMayExecute, False)

    Public ReadOnly Property ProbeMenuCommand As IPermissionCommand
        Get
            Return _probeMenuCommand
        End Get
    End Property

    ''' <summary>
    ''' Any parameter that is not a computer collection gives False. Otherwise the result is whether
    ''' any selected computer is a probe.
    ''' </summary>
    Private Function ProbeMenuCommandMayExecute(param As Object) As Boolean
        If Not TypeOf param Is IEnumerable(Of Computer) Then
            Return False
        End If
        Return ComputersContainsProbe(CType(param, IEnumerable(Of Computer)))
    End Function

    ''' <summary>
    ''' Single shared instance per service that enables only when exactly one computer is selected.
    ''' </summary>
    Private _singleSelectMenuFolderCommand As IPermissionCommand = New RelayCommand(AddressOf DoNothing, AddressOf IsSingleSelect)

    Public ReadOnly Property SingleSelectMenuFolderCommand As IPermissionCommand
        Get
            Return _singleSelectMenuFolderCommand
        End Get
    End Property

    ''' <summary>
    ''' Builds a new RelayCommand on every read, so each Maintenance Mode folder gets its own
    ''' command instance.
    ''' </summary>
    Public ReadOnly Property MaintenanceModeFolderCommand As IPermissionCommand
        Get
            Return New RelayCommand(AddressOf DoNothing, AddressOf CanMaintenanceModeCommandExecute)
        End Get
    End Property

    ''' <summary>
    ''' The parameter must be a computer collection. Each client is checked once: computers in
    ''' clients 5, 5 and 8 give two permission checks. Any client id of 0, or any failed check,
    ''' returns False. An empty selection returns True.
    ''' </summary>
    Private Function CanMaintenanceModeCommandExecute(param As Object) As Boolean
        Dim ProcessedClients As New List(Of Integer)

        For Each currentComputer As Computer In CType(param, IEnumerable(Of Computer))
            Dim clientID As Integer = modDBaseHelper.getClientID(Convert.ToInt32(currentComputer.Id))
            If clientID = 0 Then
                Return False
            End If

            If Not ProcessedClients.Contains(clientID) Then
                If Not g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.MaintenanceMode, clientID) Then
                    Return False
                Else
                    ProcessedClients.Add(clientID)
                End If
            End If
        Next

        Return True
    End Function

#End Region

End Class
End Namespace
