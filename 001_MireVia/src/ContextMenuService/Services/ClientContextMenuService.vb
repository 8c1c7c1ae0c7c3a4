' Builds the right-click menu for a client node as a list of menu items, showing only the entries
' that the current user's permissions allow. Either public overload leads to the integer overload:
' a client id of 0 yields a short root menu, and any other id yields five categories in a fixed
' order (primary, secondary, transfer, object settings, object commands), joined by separators.
' Each category builder returns its own list, and the Add* helpers fill the Commands sub-menus one
' group at a time. Plugin entries come from a cache through ContextMenuServiceHelper, while the
' data access layer supplies custom commands, scripts, the data view folder and the client's
' computer ids. Permission checks go to the global g_Permissions on every call, and a build error
' is logged, after which the items gathered so far are still returned.
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models.Extensions
Imports EvvaLinCommon
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces.Parent
Imports EnumerableExtensions = IxbeDor.EnumerableExtensions
Imports MireVia.Commands
Imports MireVia.Interfaces
Imports MireVia.ContextMenuService.Services
Imports MireVia.ContextMenuService.Interfaces
Imports EvvaLin.Interfaces
Imports IxbeDor.Interfaces
Imports EvvaLin.Models

Namespace ContextMenuService.Services
    ''' <summary>
    ''' Holds no per-client state: each call builds a fresh list, so one instance can serve menus
    ''' for many clients in turn.
    ''' </summary>
    Public Class ClientContextMenuService
        Implements IContextMenuService

        ''' <summary>
        ''' Data access layer passed to the helper calls for custom commands, scripts and the data
        ''' view folder, and queried directly for a client's computer ids; nothing in this class
        ''' checks it for Nothing.
        ''' </summary>
        Private _dal As IControlCenterDAL
        ''' <summary>
        ''' Set from the shared localization singleton when the instance is created, not injected,
        ''' so every instance reads its labels from the same service.
        ''' </summary>
        Private _localizationService As ILocalizationService = Localization.LocalizationService.Instance
        Private _clientPluginContextMenus As Dictionary(Of Guid, ICollection(Of IContextMenuItem))

        ''' <summary>
        ''' Only the data access layer is injected; permissions, logging and plugin menu items come
        ''' from globals and shared helpers.
        ''' </summary>
        Public Sub New(ByVal dal As IControlCenterDAL)
            _dal = dal
        End Sub

        ''' <summary>
        ''' Read-only access to the localization field, used by every label lookup in the builders
        ''' below.
        ''' </summary>
        Private ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        ''' <summary>
        ''' Entry point when the caller holds a model object rather than an id.
        ''' </summary>
        Public Function BuildContextMenuItems(model As Object) As List(Of IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
            ' Any object that is not a Client, Nothing included, gets an empty menu rather than an
            ' exception.
            If Not TypeOf model Is Client Then
                ' A new empty list is returned, so the caller can treat every result the same way
                ' whether or not it has items.
                Return New List(Of IContextMenuItem)
            End If

            ' Convert.ToInt32 converts the Client model's Id. A result of 0 leads to the root
            ' menu.
            Return BuildContextMenuItems(Convert.ToInt32(CType(model, Client).Id))
        End Function

        ''' <summary>
        ''' The id selects the branch: 0 (also the default when no argument is passed) builds the
        ''' root menu, and any other value, negative ones included, builds the full client menu. A
        ''' negative id still gets Open and the permission-gated entries that check only system
        ''' permissions, but it skips every block that needs clientId &gt; 0. For example, -1 gets
        ''' no Commands, History or plugin items and an empty object settings category.
        ''' </summary>
        Public Function BuildContextMenuItems(Optional ByVal clientId As Integer = 0) As List(Of IContextMenuItem) Implements IContextMenuService.BuildContextMenuItems
            ' Both branches add to this one list, so an exception partway through leaves the items
            ' added so far in place, and those are what the method returns.
            Dim contextMenuItems As List(Of IContextMenuItem) = New List(Of IContextMenuItem)

            ' The root menu appears where no particular client is targeted, and it offers only
            ' client creation and the data view folder.
            If clientId = 0 Then
                ' A failure in a permission check or in the data view lookup is caught below, so a
                ' broken menu never stops the caller.
                Try
                    ' Carries id 0 and ManagedType.TreeGroup, which the create command receives as
                    ' its target.
                    Dim target As TargetedObject = New TargetedObject(clientId, ManagedType.TreeGroup, Nothing)
                    ' Create Client needs the system-wide CreateClient permission; its command
                    ' comes from GetPermissionCommand rather than GetCommand plus TryCast.
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateClient) Then contextMenuItems.Add(New ContextMenuItem(LocalizationService.GetString("ContextMenu", "CreateClient", True), CommandHelpers.GetPermissionCommand(Constants.ClientCreateCommandGuid), target, False, IContextMenuItem.SubItemSelectionMode.None))
                    ' Or evaluates both permission calls and then combines them; holding either
                    ' permission shows the data view folder sub-menu.
                    If (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ImportLTSRecords) Or g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewValidationReport)) Then
                        ' The separator goes in only when Create Client was already added, so a
                        ' menu holding only the data view folder has no leading separator.
                        If contextMenuItems.Any Then contextMenuItems.Add(New ContextMenuSeparator)
                        ' The same data view folder helper appears again in the secondary category
                        ' of a client menu, there with the client's id as its target.
                        contextMenuItems.Add(ContextMenuServiceHelper.GetDataViewFolderSubMenu(New TargetedObject(clientId, ManagedType.TreeGroup, Nothing), _dal, LocalizationService))
                    End If
                Catch ex As Exception
                    ' The error is logged, not rethrown; the caller gets whatever items were added
                    ' before the failure, possibly none.
                    g_Logger.LogEvent($"Error building Root Client Context Menu: {ex.Message}", EventLogEntryType.Error, 1, False)
                End Try
            Else
                ' Every category builder below runs inside this one Try, so an exception in a
                ' later builder still keeps the categories added before it.
                Try
                    Dim clientTarget As TargetedObject = New TargetedObject(clientId, ManagedType.TreeGroup, Nothing)

                    'Primary Sub-menu (Open Client)
                    Dim primaryCategoryMenuItems As List(Of IContextMenuItem) = BuildPrimaryContextMenuCategory(clientId)
                    ' The primary category always holds at least the Open item, so this range is
                    ' never empty.
                    contextMenuItems.AddRange(primaryCategoryMenuItems)
                    ' Because primary always has items, a separator always follows it; the Count
                    ' checks here and below stop empty categories from stacking two separators.
                    If primaryCategoryMenuItems.Count > 0 Then contextMenuItems.Add(New ContextMenuSeparator)

                    'Secondary Sub-menu (Commands, Scripts, Permissions, View, Data View Folder, 3rd Party Secondary category)
                    Dim secondaryCategoryMenuItems As List(Of IContextMenuItem) = BuildSecondaryContextMenuCategory(clientId)
                    ' The secondary category may be empty when the user holds none of its
                    ' permissions, and in that case no separator is added.
                    contextMenuItems.AddRange(secondaryCategoryMenuItems)
                    If secondaryCategoryMenuItems.Count > 0 Then contextMenuItems.Add(New ContextMenuSeparator)

                    'Transfer Commands Sub-menu (Send To, 3rd Party Transfer Commands category)
                    Dim transferCommandsCategory As List(Of IContextMenuItem) = BuildTransferCommandsContexttMenuCategory(clientId)
                    ' Transfer items are Send To plus any plugin items from the transfer category.
                    contextMenuItems.AddRange(transferCommandsCategory)
                    If transferCommandsCategory.Count > 0 Then contextMenuItems.Add(New ContextMenuSeparator)

                    'Object Settings Sub-menu (Maintenance Mode, 3rd Party Object Settings category)
                    Dim objectSettingsCategory As List(Of IContextMenuItem) = BuildObjectSettingsContextMenuCategory(clientId)
                    ' For a positive id this category always holds the Maintenance Mode header, so
                    ' a separator follows it.
                    contextMenuItems.AddRange(objectSettingsCategory)
                    If objectSettingsCategory.Count > 0 Then contextMenuItems.Add(New ContextMenuSeparator)

                    'Object Settings Commands (Delete)
                    Dim objectCommandsCategory As List(Of IContextMenuItem) = BuildObjectCommandsContextMenuCategory(clientId)
                    ' No separator is added after the last category; if it was empty, the
                    ' separator left by the previous category ends the list and is removed before
                    ' the return.
                    contextMenuItems.AddRange(objectCommandsCategory)
                Catch ex As Exception
                    ' Unlike the root branch, the logged message includes the client id, which
                    ' tells apart failures for different clients.
                    g_Logger.LogEvent($"Error building Client Context Menu for ClientId {clientId}: {ex.Message}", EventLogEntryType.Error, 1, False)
                End Try
            End If

            'Remove trailing separator
            If contextMenuItems.Any AndAlso TypeOf contextMenuItems.Last Is ContextMenuSeparator Then contextMenuItems.RemoveAt(contextMenuItems.IndexOf(contextMenuItems.Last()))

            ' By the time of the return the list never ends with a separator, but it can be empty,
            ' as when the root user has no matching permissions or an early exception occurs.
            Return contextMenuItems
        End Function

        ''' <summary>
        ''' Unlike the other builders, this one applies no positive-id check, so even a negative id
        ''' gets the Open item.
        ''' </summary>
        Private Function BuildPrimaryContextMenuCategory(ByVal clientId As Integer) As List(Of IContextMenuItem)
            Dim primaryMenuItems As List(Of IContextMenuItem) = New List(Of IContextMenuItem)

            ' Open is added without any permission check; TryCast yields Nothing if the fetched
            ' command is not an IPermissionCommand, and the item is built either way.
            primaryMenuItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Open", True), TryCast(CommandHelpers.GetCommand(Constants.ClientOpenCommandGuid, Nothing), IPermissionCommand), New TargetedObject(clientId, ManagedType.TreeGroup, Nothing), False, IContextMenuItem.SubItemSelectionMode.None))

            ' Create Location needs both AddLocations and EditLocation for this client; either one
            ' alone hides it.
            If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.AddLocations, clientId) AndAlso g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.EditLocation, clientId) Then
                ' Its label is a literal string, not a localization lookup, so it stays the same
                ' in every language.
                primaryMenuItems.Add(New ContextMenuItem("Create Location", TryCast(CommandHelpers.GetCommand(Constants.LocationCreateCommandGuid, Nothing), IPermissionCommand), New TargetedObject(clientId, ManagedType.TreeGroup, Nothing), False, IContextMenuItem.SubItemSelectionMode.None))
            End If

            ' Holds one or two items, Open and possibly Create Location.
            Return primaryMenuItems
        End Function

        ''' <summary>
        ''' Entries are added in a fixed order: Commands, Scripts, Permissions, Create Ticket, Send
        ''' Web Password Email, View, the data view folder, then plugin items. Each block is gated
        ''' on its own, so any subset can appear.
        ''' </summary>
        Private Function BuildSecondaryContextMenuCategory(ByVal clientId As Integer) As List(Of IContextMenuItem)
            Dim secondaryMenuItems As List(Of IContextMenuItem) = New List(Of IContextMenuItem)
            ' The Commands tree needs a positive id and the client-level Command permission; the
            ' caller never passes 0 here, so the id check excludes only negative values.
            If clientId > 0 AndAlso g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Command, clientId) Then
                ' A container item with no command and no target, which serves only to group the
                ' sub-menus added below it.
                Dim commandsContextMenu As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("Global", "Commands", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)

                'Inventory - Commands
                Dim inventoryMenuItem As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("Global", "Inventory", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                ' The helper fills the inventory sub-menu before it is attached; the sub-menus
                ' below follow the same build-then-attach pattern.
                AddInventoryCommands(inventoryMenuItem, clientId)
                ' Built-in entries pass False as the second argument of Children.Add, while custom
                ' commands and their separator pass True.
                commandsContextMenu.Children.Add(inventoryMenuItem, False)

                'System Tools - Commands
                Dim sysToolsMenuItems As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("Global", "SystemTools", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                ' System tools include a nested Deploy Patches sub-menu built inside the helper.
                AddSystemToolsCommands(sysToolsMenuItems, clientId)
                commandsContextMenu.Children.Add(sysToolsMenuItems, False)


                'File - Commands
                Dim fileMenuItems As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("Global", "File", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                ' The file sub-menu holds one built-in entry plus any custom file commands.
                AddFileCommands(fileMenuItems, clientId)
                commandsContextMenu.Children.Add(fileMenuItems, False)

                'Shutdown - Commands
                Dim shutdownMenuItems As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("RemoteCommand", "Shutdown", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                ' The Shutdown label comes from the RemoteCommand section, not Global like its
                ' siblings.
                AddShutdownCommands(shutdownMenuItems, clientId)
                commandsContextMenu.Children.Add(shutdownMenuItems, False)

                'RemoteAgent - Commands
                Dim agentMenuItems As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("Global", "RemoteAgent", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                ' The remote agent helper adds no custom commands, unlike the inventory, system
                ' tools, file and shutdown helpers.
                AddRemoteAgentCommands(agentMenuItems, clientId)
                commandsContextMenu.Children.Add(agentMenuItems, False)

                'Network - Commands
                Dim networkMenuItems As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("Global", "Network", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                ' This builds its target from a data access query, so it is the one sub-menu whose
                ' content depends on data stored for the client.
                AddNetworkCommands(networkMenuItems, clientId)
                commandsContextMenu.Children.Add(networkMenuItems, False)

                'Send Message command
                AddMessageCommands(commandsContextMenu, clientId)

                'Custom commands
                Dim targetedObject As TargetedObject = New TargetedObject(clientId, ManagedType.TreeGroup, Nothing)
                ' Custom commands are fetched by the Client category alone; the client id is not
                ' passed, so every client sees the same custom entries.
                Dim customCommands As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetCustomCommands(ManagedEnums.CustomCommandCategory.Client, _dal)
                ' A separator sets the custom commands apart from the built-in sub-menus, and only
                ' when there is at least one custom command.
                If customCommands.Count > 0 Then
                    commandsContextMenu.Children.Add(New ContextMenuSeparator, True)
                    ' Custom commands go at the end, after Send Message.
                    commandsContextMenu.Children.AddRange(customCommands, True)
                End If

                ' The Commands item always has children at this point, so it is added without a
                ' count check.
                secondaryMenuItems.Add(commandsContextMenu)
            End If

            ' Scripts need both the system-wide RunScripts permission and the client-level
            ' ScriptClient permission.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.RunScripts) AndAlso g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ScriptClient, clientId) Then
                ' The Scripts header is built before it is known whether any scripts exist; it is
                ' added only if it ends up with a child.
                Dim scriptsMenuItem As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("Global", "Scripts", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                ' This call and the computer-scripts call below differ only in their trailing flag
                ' arguments, which produce two separate lists: scripts for the client and scripts
                ' for its computers.
                Dim clientScriptMenus As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetScriptContextMenus(_dal, clientId, ManagedType.TreeGroup, False, False, False, False, False)
                ' An empty script list adds no Client Scripts sub-menu rather than an empty one.
                If clientScriptMenus.Count > 0 Then
                    Dim clientScriptsSubMenu As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "ClientScripts", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                    clientScriptsSubMenu.Children.AddRange(clientScriptMenus, False)
                    scriptsMenuItem.Children.Add(clientScriptsSubMenu, False)
                End If

                ' The same helper with the fourth argument True and Nothing for the rest returns
                ' the list shown under Computer Scripts.
                Dim computerScripts As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetScriptContextMenus(_dal, clientId, ManagedType.TreeGroup, True, Nothing, Nothing, Nothing, Nothing)
                ' An empty list skips the Computer Scripts sub-menu, in the same way as for client
                ' scripts.
                If computerScripts.Count > 0 Then
                    Dim computerscriptsSubMenu As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "ComputerScripts", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                    computerscriptsSubMenu.Children.AddRange(computerScripts, False)
                    scriptsMenuItem.Children.Add(computerscriptsSubMenu, False)
                End If


                ' With neither script list present, the Scripts header has no children and is
                ' dropped, so no empty sub-menu is shown.
                If scriptsMenuItem.Children.Count > 0 Then secondaryMenuItems.Add(scriptsMenuItem)
            End If

            'Permissions sub-menu (Clear Permissions, Clear All Permissions, Copy Permissions)
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Permissions) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateClient) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateTreeGroup) Then
                ' The Permissions container and its three children use literal labels, not
                ' localized ones.
                Dim permissionsMenuItem As ContextMenuItem = New ContextMenuItem("Permissions", Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                ' Each of the three permission items gets a new TargetedObject with the same
                ' client id and type.
                permissionsMenuItem.Children.Add(New ContextMenuItem("Clear Permissions", TryCast(CommandHelpers.GetCommand(Constants.ClearClientPermissionsCommandGuid, Nothing), IPermissionCommand), New TargetedObject(clientId, ManagedType.TreeGroup, Nothing), False, IContextMenuItem.SubItemSelectionMode.None), False)
                permissionsMenuItem.Children.Add(New ContextMenuItem("Clear All Permissions", TryCast(CommandHelpers.GetCommand(Constants.ClearAllClientPermissionsCommandGuid, Nothing), IPermissionCommand), New TargetedObject(clientId, ManagedType.TreeGroup, Nothing), False, IContextMenuItem.SubItemSelectionMode.None), False)
                permissionsMenuItem.Children.Add(New ContextMenuItem("Copy Permissions", TryCast(CommandHelpers.GetCommand(Constants.CopyClientPermissionsCommandGuid, Nothing), IPermissionCommand), New TargetedObject(clientId, ManagedType.TreeGroup, Nothing), False, IContextMenuItem.SubItemSelectionMode.None), False)
                ' Added with exactly three children whenever the permission check passes.
                secondaryMenuItems.Add(permissionsMenuItem)
            End If

            ' Create Ticket needs the system-wide CreateTickets permission and no client-level
            ' check.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateTickets) Then
                Dim createNewTicket As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("Global", "CreateTicket", True), TryCast(CommandHelpers.GetCommand(Constants.CreateNewTicketCommandGuid, Nothing), IPermissionCommand), New TargetedObject(clientId, ManagedType.TreeGroup, Nothing), False, IContextMenuItem.SubItemSelectionMode.None)
                secondaryMenuItems.Add(createNewTicket)
            End If

            ' Sending the web password email needs both ManageWebUsers and ResetPassword.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ManageWebUsers) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ResetPassword) Then
                secondaryMenuItems.Add(New ContextMenuItem("Send Web Password Email", TryCast(CommandHelpers.GetCommand(Constants.SendWebPasswordEmailCommandGuid, Nothing), IPermissionCommand), New TargetedObject(clientId, ManagedType.TreeGroup, Nothing), False, IContextMenuItem.SubItemSelectionMode.None))
            End If

            ' The View header is built first and added only when at least one child passes its
            ' permission check.
            Dim viewMenuItem As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("Global", "View", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
            ' Alerts depends only on the system-wide ViewAlerts permission, so it can appear even
            ' for a negative id.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewAlerts) Then viewMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Alerts", True), TryCast(CommandHelpers.GetCommand(Constants.OpenAlertsCommandGuid, Nothing), IPermissionCommand), New TargetedObject(clientId, ManagedType.TreeGroup, Nothing), False, IContextMenuItem.SubItemSelectionMode.None), False)
            ' AndAlso binds tighter than OrElse, so Monitors shows when the client-level check
            ' passes for a positive id, or when the user holds system-wide ViewMonitors regardless
            ' of the id. For example, clientId 5 without client ViewMonitors but with the system
            ' permission still shows Monitors.
            If clientId > 0 AndAlso g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ViewMonitors, clientId) OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewMonitors) Then viewMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Monitors", True), TryCast(CommandHelpers.GetCommand(Constants.OpenMonitorsCommandGuid, Nothing), IPermissionCommand), New TargetedObject(clientId, ManagedType.TreeGroup, Nothing), False, IContextMenuItem.SubItemSelectionMode.None), False)
            ' History needs a positive id and the client-level ViewHistory permission.
            If clientId > 0 AndAlso g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.ViewHistory, clientId) Then viewMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "History", True), TryCast(CommandHelpers.GetCommand(Constants.OpenHistoryCommandGuid, Nothing), IPermissionCommand), New TargetedObject(clientId, ManagedType.TreeGroup, Nothing), False, IContextMenuItem.SubItemSelectionMode.None), False)
            ' With none of the three views allowed, the View item is left out entirely.
            If viewMenuItem.Children IsNot Nothing AndAlso viewMenuItem.Children.Count > 0 Then secondaryMenuItems.Add(viewMenuItem)


            ' The same either-permission rule as in the root menu, here with the client id as the
            ' target.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ImportLTSRecords) Or g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewValidationReport) Then
                secondaryMenuItems.Add(ContextMenuServiceHelper.GetDataViewFolderSubMenu(New TargetedObject(clientId, ManagedType.TreeGroup, Nothing), _dal, LocalizationService))
            End If


            ' Plugin items are looked up only for positive ids; the same check guards the transfer
            ' and object settings plugin lookups.
            If clientId > 0 Then
                ' The lookup takes a model, and only the Id is set here, as the string form of the
                ' integer id.
                Dim clientModel As New Client() With {.Id = clientId.ToString()}
                ' Items are read from the plugin cache by item type Client and the secondary
                ' category constant.
                Dim pluginSecondaryCategoryMenuItems As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Client, Constants.ClientContextMenuSecondaryCategory, clientModel)
                ' Both Nothing and an empty result are skipped, so the lookup may return either.
                If Not pluginSecondaryCategoryMenuItems Is Nothing AndAlso pluginSecondaryCategoryMenuItems.Count > 0 Then secondaryMenuItems.AddRange(pluginSecondaryCategoryMenuItems)
            End If

            ' May be empty, in which case the caller adds no separator after this category.
            Return secondaryMenuItems
        End Function

        ''' <summary>
        ''' Holds the Send To sub-menu and any plugin transfer items, in that order.
        ''' </summary>
        Private Function BuildTransferCommandsContexttMenuCategory(ByVal clientId As Integer) As List(Of IContextMenuItem)
            Dim transferCommandMenuItems As List(Of IContextMenuItem) = New List(Of IContextMenuItem)

            ' Send To needs all three system permissions: CreateTreeNode, EditClient and
            ' ViewClients.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateTreeNode) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditClient) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewClients) Then
                Dim sendToMenuItem As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "SendTo", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                ' Group is the only built-in Send To target.
                sendToMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Group", True), TryCast(CommandHelpers.GetCommand(Constants.SendToGroup, Nothing), IPermissionCommand), New TargetedObject(clientId, ManagedType.TreeGroup, Nothing), False, IContextMenuItem.SubItemSelectionMode.None), False)
                transferCommandMenuItems.Add(sendToMenuItem)
            End If

            If clientId > 0 Then
                Dim clientModel As New Client() With {.Id = clientId.ToString()}
                ' The lookup works like the secondary category's, but with the transfer command
                ' category constant.
                Dim pluginTransferCommandCategoryMenuItems As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Client, Constants.ClientContextMenuTransferCommandCategory, clientModel)
                If Not pluginTransferCommandCategoryMenuItems Is Nothing AndAlso pluginTransferCommandCategoryMenuItems.Count > 0 Then transferCommandMenuItems.AddRange(pluginTransferCommandCategoryMenuItems)
            End If

            ' Empty when the Send To check fails and no plugin items are found, and the caller
            ' then adds no separator.
            Return transferCommandMenuItems
        End Function

        ''' <summary>
        ''' For a positive id the result always contains the Maintenance Mode header; for any other
        ''' id it is empty.
        ''' </summary>
        Private Function BuildObjectSettingsContextMenuCategory(ByVal clientId As Integer) As List(Of IContextMenuItem)
            Dim objectSettingsMenuItems As List(Of IContextMenuItem) = New List(Of IContextMenuItem)

            If clientId > 0 Then
                ' The header is created before the permission check below, which decides whether
                ' it gets children.
                Dim maintenanceModeMenuItem As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("Global", "MaintenanceMode", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
                ' Set and Clear All need the client-level SetMaintenanceMode permission.
                If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.SetMaintenanceMode, clientId) Then
                    maintenanceModeMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Set", True), TryCast(CommandHelpers.GetCommand(Constants.SetMaintenanceModeCommandGuid, Nothing), IPermissionCommand), New TargetedObject(clientId, ManagedType.TreeGroup, Nothing), False, IContextMenuItem.SubItemSelectionMode.None), False)
                    maintenanceModeMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("Maintenance", "ClearAll", True), TryCast(CommandHelpers.GetCommand(Constants.ClearMaintenanceModeCommandGuid, Nothing), IPermissionCommand), New TargetedObject(clientId, ManagedType.TreeGroup, Nothing), False, IContextMenuItem.SubItemSelectionMode.None), False)
                End If
                ' The header is added whether or not it received children, so without the
                ' permission the user sees a Maintenance Mode item with no entries.
                objectSettingsMenuItems.Add(maintenanceModeMenuItem)

                Dim clientModel As New Client() With {.Id = clientId.ToString()}
                ' Plugin object settings items follow Maintenance Mode, using the object settings
                ' category constant.
                Dim pluginObjectSettingsCategoryMenuItems As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Client, Constants.ClientContextMenuObjectSettingsCategory, clientModel)
                If Not pluginObjectSettingsCategoryMenuItems Is Nothing AndAlso pluginObjectSettingsCategoryMenuItems.Count > 0 Then objectSettingsMenuItems.AddRange(pluginObjectSettingsCategoryMenuItems)
            End If

            ' Because of the header, this list is never empty for a positive id.
            Return objectSettingsMenuItems
        End Function

        ''' <summary>
        ''' The last category holds at most the Delete item and gets no separator after it.
        ''' </summary>
        Private Function BuildObjectCommandsContextMenuCategory(ByVal clientId As Integer) As List(Of IContextMenuItem)
            Dim objectCommandsMenuItems As List(Of IContextMenuItem) = New List(Of IContextMenuItem)

            ' Delete is gated on the system-wide DeleteClient permission, not on a client-level
            ' one, and its label is a literal string.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DeleteClient) Then objectCommandsMenuItems.Add(New ContextMenuItem("Delete", TryCast(CommandHelpers.GetCommand(Constants.DeleteClientCommandGuid, Nothing), IPermissionCommand), New TargetedObject(clientId, ManagedType.TreeGroup, Nothing), False, IContextMenuItem.SubItemSelectionMode.None))

            ' Empty when the user lacks DeleteClient, which leaves the previous category's
            ' separator to be removed by the caller.
            Return objectCommandsMenuItems
        End Function

        ''' <summary>
        ''' Adds thirteen fixed resend and update entries, then any custom inventory commands after
        ''' a separator.
        ''' </summary>
        Private Sub AddInventoryCommands(ByVal inventoryMenuItem As ContextMenuItem, ByVal clientId As Integer)
            ' One TargetedObject is shared by every inventory entry, not created per item.
            Dim targetedObject As TargetedObject = New TargetedObject(clientId, ManagedType.TreeGroup, Nothing)

            inventoryMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendEverything", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerResendEverythingCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            inventoryMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendEvents", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerResendEventsCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            inventoryMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendHardware", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerResendHardwareCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            inventoryMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendPrinters", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerResendPrintersCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            inventoryMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendProcesses", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerResendProcessesCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            ' The patches label comes from the RemoteCommand section, while the other inventory
            ' labels come from ComputerScreen.
            inventoryMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("RemoteCommand", "ResendPatches", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerResendPatchesCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            inventoryMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendServices", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerResendServicesCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            inventoryMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendStartupList", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerResendStartupListCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            inventoryMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendDiskInfo", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerResendDiskInfoCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            inventoryMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendSoftware", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerResendSoftwareCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            inventoryMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendSystemInfo", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerResendSystemInfoCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            inventoryMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendNetworkInfo", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerResendNetworkInfoCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            inventoryMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UpdateConfig", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerUpdateConfigCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            ' Custom commands are fetched by the Inventory category from the data access layer.
            Dim customCommands As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetCustomCommands(ManagedEnums.CustomCommandCategory.Inventory, _dal)
            ' A separator and the custom entries are added only when at least one custom command
            ' exists.
            If customCommands.Count > 0 Then
                inventoryMenuItem.Children.Add(New ContextMenuSeparator, True)
                inventoryMenuItem.Children.AddRange(customCommands, True)
            End If
        End Sub

        ''' <summary>
        ''' Adds Reattempt Failed Patches, a Deploy Patches sub-menu, two virus entries, then any
        ''' custom system tools commands.
        ''' </summary>
        Private Sub AddSystemToolsCommands(ByVal sysToolsMenuItems As ContextMenuItem, clientId As Integer)
            Dim targetedObject As TargetedObject = New TargetedObject(clientId, ManagedType.TreeGroup, Nothing)

            sysToolsMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ReattemptFailedPatches", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerReattemptFailedPatchesCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)

            'Deploy patches commands
            Dim deployPatchesMenuItem As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DeployPatches", True), Nothing, Nothing, False, IContextMenuItem.SubItemSelectionMode.None)
            deployPatchesMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DeployAllSecurityPatches", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerDeployAllSecurityPatchesCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            deployPatchesMenuItem.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DeployApprovedPatches", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerDeployApprovedPatchesCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            ' Attached after its children are added, so it always holds two entries.
            sysToolsMenuItems.Children.Add(deployPatchesMenuItem, False)

            sysToolsMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "FullSystemVirusScan", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerFullSystemVirusScanCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            sysToolsMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UpdateVirusDefs", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerUpdateVirusDefsCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            ' Custom commands come from the SystemTools category.
            Dim customCommands As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetCustomCommands(ManagedEnums.CustomCommandCategory.SystemTools, _dal)
            ' The same separator-then-custom-entries pattern as in the inventory helper.
            If customCommands.Count > 0 Then
                sysToolsMenuItems.Children.Add(New ContextMenuSeparator, True)
                sysToolsMenuItems.Children.AddRange(customCommands, True)
            End If
        End Sub

        ''' <summary>
        ''' Holds Disk Cleanup plus any custom commands from the File category.
        ''' </summary>
        Private Sub AddFileCommands(ByVal fileMenuItems As ContextMenuItem, ByVal clientId As Integer)
            Dim targetedObject As TargetedObject = New TargetedObject(clientId, ManagedType.TreeGroup, Nothing)

            fileMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DiskCleanup", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerDiskCleanupCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            ' Custom commands are fetched by the File category.
            Dim customCommands As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetCustomCommands(ManagedEnums.CustomCommandCategory.File, _dal)
            ' Without custom file commands, the sub-menu holds only Disk Cleanup.
            If customCommands.Count > 0 Then
                fileMenuItems.Children.Add(New ContextMenuSeparator, True)
                fileMenuItems.Children.AddRange(customCommands, True)
            End If
        End Sub

        ''' <summary>
        ''' Adds eight power and session entries in a fixed order, then any custom shutdown
        ''' commands.
        ''' </summary>
        Private Sub AddShutdownCommands(ByVal shutdownMenuItems As ContextMenuItem, ByVal clientId As Integer)
            ' All eight entries share this one target.
            Dim targetedObject As TargetedObject = New TargetedObject(clientId, ManagedType.TreeGroup, Nothing)

            shutdownMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Hibernate", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerHibernateCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            shutdownMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Logoff", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerLogoffCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            shutdownMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Reboot", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerRebootCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            shutdownMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "RebootToSafeMode", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerRebootToSafemodeCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            shutdownMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "RebootToSafeModeCommandPrompt", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerRebootToSafemodeCommandPromptCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            shutdownMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "LastKnownGood", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerRebootToLastKnownGoodCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            shutdownMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Suspend", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerSuspendCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            shutdownMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Shutdown", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerShutdownCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)

            ' Custom commands come from the Shutdown category.
            Dim customCommands As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetCustomCommands(ManagedEnums.CustomCommandCategory.Shutdown, _dal)
            ' The separator and custom entries are added only when there is at least one custom
            ' command.
            If customCommands.Count > 0 Then
                shutdownMenuItems.Children.Add(New ContextMenuSeparator, True)
                shutdownMenuItems.Children.AddRange(customCommands, True)
            End If
        End Sub

        ''' <summary>
        ''' Adds six remote agent entries and performs no custom-command lookup.
        ''' </summary>
        Private Sub AddRemoteAgentCommands(ByVal agentMenuItems As ContextMenuItem, ByVal clientId As Integer)
            ' One target is shared by all six entries.
            Dim targetedObject As TargetedObject = New TargetedObject(clientId, ManagedType.TreeGroup, Nothing)

            agentMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ForceRemoteToUpdate", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerForceRemoteAgentUpdateCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            agentMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SendRemoteAgentErrorLog", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerSendRemoteAgentErrorLogCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            agentMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UninstallRemoteAgent", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerUninstallRemoteAgentCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            agentMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "RestartRemoteAgent", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerRestartRemoteAgentCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            agentMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UpdatePlugins", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerUpdatePluginsCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
            agentMenuItems.Children.Add(New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Tracing", True), TryCast(CommandHelpers.GetCommand(Constants.ComputerTracingCommandGuid, Nothing), IPermissionCommand), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None), False)
        End Sub

        ''' <summary>
        ''' Send Message is attached straight to the Commands item passed in, not placed in a
        ''' sub-menu of its own.
        ''' </summary>
        Private Sub AddMessageCommands(ByVal commandsContextMenu As IContextMenuItem, clientID As Integer)
            Dim targetedObject As TargetedObject = New TargetedObject(clientID, ManagedType.TreeGroup, Nothing)
            ' Uses GetPermissionCommand, so no TryCast is involved, unlike most entries in this
            ' class.
            Dim sendMessageContextMenu As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SendMessage", True), CommandHelpers.GetPermissionCommand(Constants.ComputerSendMessageCommandGuid), targetedObject, False, IContextMenuItem.SubItemSelectionMode.None)
            commandsContextMenu.Children.Add(sendMessageContextMenu, False)
        End Sub

        ''' <summary>
        ''' The one helper that queries data access directly: the Wake on LAN entry targets every
        ''' computer under the client rather than the client itself.
        ''' </summary>
        Private Sub AddNetworkCommands(ByVal commandsContextMenu As IContextMenuItem, clientID As Integer)
            ' A new query runs each time the menu is built, so the target reflects the client's
            ' computers at that moment.
            Dim computerIds As List(Of Integer) = _dal.GetAllComputerIdsForClientId(clientID)
            ' Select is deferred, so the Computer objects are created when the sequence is
            ' enumerated, each holding only its Id as a string. For example, ids 12 and 40 yield
            ' two Computers with Ids "12" and "40".
            Dim computerModels As IEnumerable(Of Computer) = computerIds.Select(Function(converter) New Computer() With {.Id = converter.ToString()})
            ' The target is the sequence of Computer models instead of a TargetedObject, and an
            ' empty id list still produces the item.
            Dim wakeOnLANContextMenu As ContextMenuItem = New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "WakeOnLANPacket", True), CommandHelpers.GetPermissionCommand(Constants.ComputerWakeOnLANPacketCommandGuid), computerModels, False, IContextMenuItem.SubItemSelectionMode.None)
            ' Added to whatever item is passed in, which is the Network sub-menu.
            commandsContextMenu.Children.Add(wakeOnLANContextMenu, False)
        End Sub

        ''' <summary>
        ''' Ignores its parameter and only asks g_WindowOpener to show its not-implemented dialog.
        ''' </summary>
        Private Sub OpenNotImplimentedDialog(ByVal param As Object)
            g_WindowOpener.ShowNotImplementedDialog()
        End Sub
    End Class
End Namespace
