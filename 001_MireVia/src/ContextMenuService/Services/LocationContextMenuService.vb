' Builds the right-click menu for a location as a flat list of items, submenus and separators,
' gated by the current user's permissions. The Location overload only extracts the id and passes
' it to the integer overload. The integer overload does all the work inside one Try, so any
' failure is logged and whatever was built up to that point is returned. Per-computer permissions
' are combined across every computer of the location before any item is added, and client-level
' checks use the client id looked up in objCache. The private Add helpers fill the children of the
' Commands submenu, most of them appending custom commands read through _dal after a separator.
' Group separators come from one pending flag that a group sets when it adds something and the
' next check consumes, and a final step drops a trailing separator.
Imports System.Linq
Imports EvvaLin.Controls
Imports EvvaLin.Extensibility
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports EvvaLinCommon
Imports IxbeDor.Classes
Imports MireVia.ContextMenuService.Interfaces
Imports MireVia.Localization
Imports MireVia.PerformanceMonitoring
Imports MireVia.SameServerCheck
Namespace ContextMenuService.Services

    ''' <summary>
    ''' Supplies location menus through IContextMenuService. Its only per-instance state is the data
    ''' access object and the localization instance, so one instance can build menus for any number
    ''' of location ids in turn.
    ''' </summary>
    Public Class LocationContextMenuService
        Implements IContextMenuService
        ''' <summary>
        ''' Used for custom command lookups, script menus, the data view folder submenu and the
        ''' computer ids behind wake-on-LAN. The constructor stores it without checking for Nothing.
        ''' </summary>
        Private ReadOnly _dal As IControlCenterDAL
        ''' <summary>
        ''' An auto-property with an initializer, so the shared Instance is read once when the
        ''' service is constructed. Every label in the menu comes from its GetString(section, key),
        ''' so a missing key shows up in the label rather than removing the item.
        ''' </summary>
        Private ReadOnly Property LocalizationService As EvvaLin.Interfaces.Localization.ILocalizationService = Localization.LocalizationService.Instance
        Public Sub New(dal As IControlCenterDAL)
            _dal = dal
        End Sub
        ''' <summary>
        ''' Shows the not-implemented dialog through g_WindowOpener; the param argument is never
        ''' read.
        ''' </summary>
        Private Sub OpenNotImplimentedDialog(param As Object)
            g_WindowOpener.ShowNotImplementedDialog()
        End Sub
        ''' <summary>
        ''' TypeOf on Nothing is False, so a Nothing model takes the same path as any other
        ''' non-Location object and yields an empty list rather than an exception.
        ''' </summary>
        Public Function BuildContextMenuItems(model As Object) As List(Of IxbeDor.Interfaces.IContextMenuItem) Implements MireVia.ContextMenuService.Interfaces.IContextMenuService.BuildContextMenuItems
            If (TypeOf model IsNot Location) Then Return (New List(Of IxbeDor.Interfaces.IContextMenuItem))
            ' The assignment from Object narrows implicitly; the TypeOf check above is what
            ' guarantees the cast succeeds at run time.
            Dim myLoc As Location = model
            ' The id comes from converting the Location model's Id with Convert.ToInt32. This call
            ' is outside the Try of the other overload, so a failed conversion reaches the caller.
            Return (BuildContextMenuItems(Convert.ToInt32(myLoc.Id)))
        End Function
        ''' <summary>
        ''' Produces the whole menu for one id. Several groups require locationId &gt; 0: the three
        ''' plugin lookups, History, Maintenance Mode and Delete. For example, a call with the
        ''' default 0 yields at most Open, Commands, Scripts, Configure Router, Create Ticket, View
        ''' (Alerts, Monitors), Dataviews and Send To. Exceptions never leave this method; they are
        ''' logged in the Catch and the partial list is returned.
        ''' </summary>
        Public Function BuildContextMenuItems(Optional ByVal locationId As Integer = 0) As List(Of IxbeDor.Interfaces.IContextMenuItem) Implements MireVia.ContextMenuService.Interfaces.IContextMenuService.BuildContextMenuItems
            ' Created outside the Try so the Catch path can still return the items added before a
            ' failure.
            Dim contextMenuItems As New List(Of IxbeDor.Interfaces.IContextMenuItem)
            Try
                ' A location missing from objCache.LocationClientID gets 0. That skips the
                ' Commands submenu, which demands a positive id, but the 0 is still passed
                ' unchanged to the Scripting and DeleteComputerLocation client checks below.
                Dim nClientId As Integer = If((objCache.LocationClientID.ContainsKey(locationId)), objCache.LocationClientID(locationId), 0)
                ' True means a group has just added items and a separator is owed before the next
                ' group. Each emit step below adds one ContextMenuSeparator and resets it, so an
                ' empty group never leaves two separators side by side.
                Dim bHideMoreLevelSeparator As Boolean = False
                ' These flags start True, so a location with no computers keeps every per-computer
                ' permission and shows Monitors, History and the maintenance commands.
                Dim bHaveRemoteViewAccess As Boolean = True
                Dim bHaveHistoryAccess As Boolean = True
                Dim bHaveMaintenanceModeAccess As Boolean = True
                Dim bHaveClosedTicketsAccess As Boolean = True
                'False if the user doesn't have access to remote view and history for all computers attached to the indicated location
                For Each id As Integer In getComputerIDsFromLocation(locationId)
                    ' One denial on any computer clears the flag for the whole location. For
                    ' example, with computers 5 and 9 where only 9 lacks History,
                    ' bHaveHistoryAccess ends False and History is left out of the View submenu,
                    ' while Monitors can still appear. getComputerIDsFromLocation runs inside the
                    ' Try, so a failure there leaves just an empty list.
                    If (Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.RemoteView, id)) Then bHaveRemoteViewAccess = False
                    If (Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.History, id)) Then bHaveHistoryAccess = False
                    If (Not g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.Edit, id)) Then bHaveMaintenanceModeAccess = False
                    If (Not bHaveRemoteViewAccess AndAlso Not bHaveHistoryAccess AndAlso Not bHaveMaintenanceModeAccess AndAlso Not bHaveClosedTicketsAccess) Then Exit For
                Next
                ' Open is added for every id and is always the first item, so the list is never
                ' empty once this line has run.
                contextMenuItems.Add(
                    New ContextMenuItem(
                        LocalizationService.GetString("Global", "Open"),
                        TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.LocationOpenCommandGuid), IxbeDor.Interfaces.IPermissionCommand),
                        New TargetedObject(locationId, ManagedType.Location),
                        False))

                ' The separator after Open is unconditional; the next item is whichever group is
                ' first allowed, with Configure Router as the fallback.
                contextMenuItems.Add(New ContextMenuSeparator())
                ' AndAlso short-circuits, so ClientAccess is never asked about client 0 here. When
                ' this check fails, the whole Commands tree, including its custom location
                ' commands, is absent.
                If nClientId > 0 AndAlso g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Commands, nClientId) Then
                    ' The submenus are created empty, filled by their Add helper and then
                    ' attached, which fixes their order: Inventory, System Tools, File, Shutdown,
                    ' Remote Agent, Network, then the Send Message leaf directly under Commands.
                    Dim commandsContextMenu As New ContextMenuItem(LocalizationService.GetString("Global", "Commands"), Nothing)
                    Dim inventoryContextMenu As New ContextMenuItem(LocalizationService.GetString("Global", "Inventory"), Nothing)
                    AddInventoryCommands(inventoryContextMenu, locationId)
                    commandsContextMenu.Children.Add(inventoryContextMenu)
                    Dim sysToolsContextMenu As New ContextMenuItem(LocalizationService.GetString("Global", "SystemTools"), Nothing)
                    AddSystemToolsCommands(sysToolsContextMenu, locationId)
                    commandsContextMenu.Children.Add(sysToolsContextMenu)
                    Dim filesContextMenu As New ContextMenuItem(LocalizationService.GetString("Global", "File"), Nothing)
                    AddFileCommands(filesContextMenu, locationId)
                    commandsContextMenu.Children.Add(filesContextMenu)
                    Dim shutdownContextMenu As New ContextMenuItem(LocalizationService.GetString("RemoteCommand", "Shutdown"), Nothing)
                    AddShutdownCommands(shutdownContextMenu, locationId)
                    commandsContextMenu.Children.Add(shutdownContextMenu)
                    Dim agentContextMenu As New ContextMenuItem(LocalizationService.GetString("Global", "RemoteAgent"), Nothing)
                    AddAgentCommands(agentContextMenu, locationId)
                    commandsContextMenu.Children.Add(agentContextMenu)
                    Dim networkContextMenu As New ContextMenuItem(LocalizationService.GetString("Global", "Network"), Nothing)
                    AddNetworkCommands(networkContextMenu, locationId)
                    commandsContextMenu.Children.Add(networkContextMenu)
                    ' Unlike the calls above, this adds a leaf straight into Commands rather than
                    ' into a submenu of its own.
                    AddMessageCommands(commandsContextMenu, locationId)
                    Dim targetedObject As New TargetedObject(locationId, ManagedType.Location)


                    ' Custom commands of the Location category go after a separator at the end of
                    ' Commands. The separator is added only when at least one custom command
                    ' exists, so Commands never ends on a bare separator.
                    Dim customCommands = ContextMenuServiceHelper.GetCustomCommands(ManagedEnums.CustomCommandCategory.Location, _dal)
                    If (customCommands.Count > 0) Then
                        commandsContextMenu.Children.Add(
                            New ContextMenuSeparator(), True)
                        commandsContextMenu.Children.AddRange(customCommands, True)
                    End If

                    ' Commands is added even if its submenus turned out empty, since nothing here
                    ' checks their child counts.
                    contextMenuItems.Add(commandsContextMenu)

                End If

                ' Needs both the system-wide Scripting right and the client Scripting right; with
                ' an unknown client the client check is made with id 0.
                If (g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Scripting) AndAlso g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.Scripting, nClientId)) Then
                    Dim contextMenu = New ContextMenuItem(LocalizationService.GetString("Global", "Scripts"), Nothing)

                    ' The two GetScriptContextMenus calls differ only in which argument position
                    ' holds True; the results are shown under the LocationScripts and
                    ' ComputerScripts labels respectively.
                    Dim locationMenus = ContextMenuServiceHelper.GetScriptContextMenus(_dal, locationId, ManagedType.Location, Nothing, Nothing, True, Nothing, Nothing)
                    If locationMenus.Count > 0 Then
                        Dim locationScripts = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "LocationScripts"))
                        locationScripts.Children.AddRange(locationMenus)
                        contextMenu.Children.Add(locationScripts)
                    End If

                    ' Each script group is attached only when it has entries, so an empty group
                    ' never appears as a dead submenu.
                    Dim computerMenus = ContextMenuServiceHelper.GetScriptContextMenus(_dal, locationId, ManagedType.Location, True, Nothing, Nothing, Nothing, Nothing)
                    If computerMenus.Count > 0 Then
                        Dim computerScripts = New ContextMenuItem(LocalizationService.GetString("ContextMenu", "ComputerScripts"))
                        computerScripts.Children.AddRange(computerMenus)
                        contextMenu.Children.Add(computerScripts)
                    End If

                    ' Scripts is added only if at least one of the two groups was attached, so
                    ' passing both permission checks alone does not produce an empty Scripts
                    ' entry.
                    If contextMenu.Children.Count > 0 Then
                        contextMenuItems.Add(contextMenu)
                    End If
                End If

                ' Configure Router is added with no permission check in this method. It therefore
                ' follows the Open separator even when Commands and Scripts are both withheld.
                contextMenuItems.Add(New ContextMenuItem(LocalizationService.GetString("frmMain", "ConfigureRouter"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ConfigureRouterCommandGuid), IxbeDor.Interfaces.IPermissionCommand), New IxbeDor.Classes.TargetedObject(locationId, ManagedType.Location)))

                ' Create Ticket depends only on the system-wide CreateTickets right, not on the
                ' client or per-computer flags.
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CreateTickets) Then
                    contextMenuItems.Add(New ContextMenuItem(LocalizationService.GetString("Global", "CreateTicket"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.CreateNewTicketCommandGuid), IxbeDor.Interfaces.IPermissionCommand), New IxbeDor.Classes.TargetedObject(locationId, ManagedType.Location)))
                End If
                ' A bare Location carrying only the id, shared by all three plugin lookups so each
                ' receives the same context object.
                Dim locationOnlyContext = New EvvaLin.Models.Location() With {.Id = locationId}

                If locationId > 0 Then

                    ' Plugin items are read from the cache in the secondary category of the
                    ' Computer item type, using the location-only context built above.
                    Dim pluginMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Computer, Constants.ClientContextMenuSecondaryCategory, locationOnlyContext)

                    If pluginMenuItems IsNot Nothing AndAlso pluginMenuItems.Count > 0 Then
                        contextMenuItems.AddRange(pluginMenuItems)
                        ' A non-empty plugin group owes a separator before the View submenu.
                        bHideMoreLevelSeparator = True
                    End If

                End If

                ' Emits the separator owed by the plugin group and clears the flag so the next
                ' group starts fresh. With no plugin items, View follows Configure Router or
                ' Create Ticket directly.
                If bHideMoreLevelSeparator Then
                    contextMenuItems.Add(
                        New ContextMenuSeparator)
                    bHideMoreLevelSeparator = False
                End If

                ' View collects up to three entries: Alerts (system Alerts right), Monitors
                ' (remote view on every computer, or SwitchLocation) and History (positive id plus
                ' history on every computer).
                Dim navView As New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "View"), Nothing)
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Alerts) Then
                    navView.Children.Add(
                        New ContextMenuItem(LocalizationService.GetString("Global", "Alerts"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.OpenAlertsCommandGuid), IxbeDor.Interfaces.IPermissionCommand), New TargetedObject(locationId, ManagedType.Location), False))
                End If

                ' OrElse lets the system-wide SwitchLocation right show Monitors even when one
                ' computer denies RemoteView. For example, bHaveRemoteViewAccess False with
                ' SwitchLocation granted still adds Monitors.
                If bHaveRemoteViewAccess OrElse g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SwitchLocation) Then
                    Dim monitorsMenuItem = New ContextMenuItem(LocalizationService.GetString("Global", "Monitors"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.OpenMonitorsCommandGuid), IxbeDor.Interfaces.IPermissionCommand), New IxbeDor.Classes.TargetedObject(locationId, ManagedType.Location), False)
                    navView.Children.Add(monitorsMenuItem)
                End If

                ' History is tied to a real location id as well as to the folded history flag
                ' computed in the loop above.
                If locationId > 0 Then
                    If bHaveHistoryAccess Then
                        Dim historyMenuItem As New ContextMenuItem(LocalizationService.GetString("Global", "History"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.OpenHistoryCommandGuid), IxbeDor.Interfaces.IPermissionCommand), New IxbeDor.Classes.TargetedObject(locationId, ManagedType.Location), False)
                        navView.Children.Add(historyMenuItem)
                    End If
                End If

                ' View is added only with at least one child, and only then does it owe a
                ' separator.
                If navView.Children IsNot Nothing AndAlso navView.Children.Count > 0 Then
                    contextMenuItems.Add(navView)
                    bHideMoreLevelSeparator = True
                End If

                ' Either ticket right is enough. Both calls run because Or does not short-circuit,
                ' and the Dataviews submenu is built by ContextMenuServiceHelper from the location
                ' target and _dal.
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ViewTickets) Or g_Permissions.SystemAccess(PermissionsManager.UserPermissions.SeeOtherTechsTickets) Then

                    Dim dataviews As New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "Dataviews"), Nothing)
                    ' The folder submenu returned by the helper is added to the top level
                    ' directly.
                    contextMenuItems.Add(ContextMenuServiceHelper.GetDataViewFolderSubMenu(New TargetedObject(locationId, ManagedType.Location), _dal, LocalizationService))
                    bHideMoreLevelSeparator = True
                End If

                ' Transfer-category plugin items join the group that View and Dataviews already
                ' opened, so a single separator follows all of them.
                If locationId > 0 Then
                    Dim pluginMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Computer, Constants.ClientContextMenuTransferCommandCategory, locationOnlyContext)

                    If pluginMenuItems IsNot Nothing AndAlso pluginMenuItems.Count > 0 Then
                        contextMenuItems.AddRange(pluginMenuItems)
                        bHideMoreLevelSeparator = True
                    End If
                End If

                ' Closes the View/Dataviews/transfer group with one separator if any of the three
                ' added something.
                If bHideMoreLevelSeparator Then
                    contextMenuItems.Add(
                        New ContextMenuSeparator)
                    bHideMoreLevelSeparator = False
                End If

                ' Send To requires all three system rights together; missing any one of them hides
                ' the whole submenu.
                If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Assignments) AndAlso
                   g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ReadAccess) AndAlso
                   g_Permissions.SystemAccess(PermissionsManager.UserPermissions.EditAccess) Then

                    Dim sendToMenu As New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("ContextMenu", "SendTo"))
                    sendToMenu.Children.Add(
                        New ContextMenuItem(LocalizationService.GetString("Global", "Group"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.SendToGroup), IxbeDor.Interfaces.IPermissionCommand), New TargetedObject(locationId, ManagedType.Location)))
                    contextMenuItems.Add(sendToMenu)
                    bHideMoreLevelSeparator = True
                End If

                If bHideMoreLevelSeparator Then
                    contextMenuItems.Add(
                        New ContextMenuSeparator)
                    bHideMoreLevelSeparator = False
                End If

                ' Maintenance Mode is added for every positive id. When some computer denies Edit,
                ' the submenu is still added but carries no children.
                If locationId > 0 Then
                    Dim maintenanceModeMenu As New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "MaintenanceMode"), Nothing)

                    ' Set and Clear All are added together or not at all, following the Edit flag
                    ' folded over every computer of the location.
                    If bHaveMaintenanceModeAccess Then
                        maintenanceModeMenu.Children.Add(
                            New ContextMenuItem(LocalizationService.GetString("Global", "Set"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.SetMaintenanceModeCommandGuid), IxbeDor.Interfaces.IPermissionCommand), New TargetedObject(locationId, ManagedType.Location)))

                        maintenanceModeMenu.Children.Add(
                            New ContextMenuItem(LocalizationService.GetString("Maintenance", "ClearAll"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ClearMaintenanceModeCommandGuid), IxbeDor.Interfaces.IPermissionCommand), New TargetedObject(locationId, ManagedType.Location)))
                    End If

                    ' Adding the menu always owes a separator, even when it has no children.
                    contextMenuItems.Add(maintenanceModeMenu)
                    bHideMoreLevelSeparator = True
                End If

                If bHideMoreLevelSeparator Then
                    contextMenuItems.Add(
                        New ContextMenuSeparator)
                    bHideMoreLevelSeparator = False
                End If

                ' The delete and object-settings entries close the menu, so they set no pending
                ' separator.
                If locationId > 0 Then
                    ' Delete is checked against the client right using nClientId, which is 0 for a
                    ' location missing from the cache.
                    If g_Permissions.ClientAccess(PermissionsManager.ClientPermissions.DeleteComputerLocation, nClientId) Then
                        contextMenuItems.Add(
                            New ContextMenuItem(LocalizationService.GetString("Global", "Delete"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.LocationDeleteCommandGuid), IxbeDor.Interfaces.IPermissionCommand), New TargetedObject(locationId, ManagedType.Location)))
                    End If

                    ' Object-settings plugin items are appended last, after Delete, with no
                    ' separator between them.
                    Dim pluginMenuItems = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Computer, Constants.ClientContextMenuObjectSettingsCategory, locationOnlyContext)

                    If pluginMenuItems IsNot Nothing AndAlso pluginMenuItems.Count > 0 Then
                        contextMenuItems.AddRange(pluginMenuItems)
                    End If
                End If

                ' Only one trailing separator is removed, and the pending flag never lets two
                ' separators sit together. For example, with a positive id, no Delete right and no
                ' plugins, the separator emitted after Maintenance Mode would be last and is
                ' dropped here. Last cannot fail because Open is already in the list.
                If TypeOf (contextMenuItems.Last) Is ContextMenuSeparator Then
                    contextMenuItems.RemoveAt(contextMenuItems.IndexOf(contextMenuItems.Last))
                End If

            Catch ex As Exception
                ' The message carries the location id and the exception text and is logged as an
                ' Error with event id 1. The trailing-separator cleanup is skipped on this path.
                g_Logger.LogEvent(String.Format("Error building Location Context Menu for LocationId {0}: {1}", locationId, ex.Message), EventLogEntryType.Error, 1)
            End Try
            ' The returned list can be partial after a logged failure, but it is never Nothing.
            Return (contextMenuItems)
        End Function
        ''' <summary>
        ''' Fills Inventory with thirteen fixed resend and update entries, then any
        ''' Inventory-category custom commands.
        ''' </summary>
        Private Sub AddInventoryCommands(inventoryMenuItem As ContextMenuItem, locationId As Integer)
            ' One TargetedObject instance is shared by every entry in this submenu.
            Dim targetedObject As New TargetedObject(locationId, ManagedType.Location)

            inventoryMenuItem.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendEverything"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerResendEverythingCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            inventoryMenuItem.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendEvents"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerResendEventsCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            inventoryMenuItem.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendHardware"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerResendHardwareCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            inventoryMenuItem.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendPrinters"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerResendPrintersCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            inventoryMenuItem.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendProcesses"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerResendProcessesCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            ' This label comes from the RemoteCommand section rather than ComputerScreen like its
            ' neighbours.
            inventoryMenuItem.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("RemoteCommand", "ResendPatches"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerResendPatchesCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            inventoryMenuItem.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendServices"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerResendServicesCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            inventoryMenuItem.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendStartupList"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerResendStartupListCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            inventoryMenuItem.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendDiskInfo"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerResendDiskInfoCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            inventoryMenuItem.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendSoftware"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerResendSoftwareCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            inventoryMenuItem.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendSystemInfo"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerResendSystemInfoCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            inventoryMenuItem.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ResendNetworkInfo"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerResendNetworkInfoCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            inventoryMenuItem.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UpdateConfig"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerUpdateConfigCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            ' Custom Inventory commands go after a separator, and only when some exist, so the
            ' fixed entries are never followed by a bare separator.
            Dim customCommands = ContextMenuServiceHelper.GetCustomCommands(ManagedEnums.CustomCommandCategory.Inventory, _dal)
            If (customCommands.Count > 0) Then
                inventoryMenuItem.Children.Add(
                    New ContextMenuSeparator(), True)
                inventoryMenuItem.Children.AddRange(customCommands, True)
            End If

        End Sub
        ''' <summary>
        ''' Builds System Tools in this order: Windows Update defaults, a Windows Update Settings
        ''' submenu of seven entries, reattempt failed patches, a Deploy Patches submenu of two
        ''' entries, two antivirus entries, then SystemTools-category custom commands.
        ''' </summary>
        Private Sub AddSystemToolsCommands(sysToolsMenuItems As ContextMenuItem, locationId As Integer)
            Dim targetedObject As New TargetedObject(locationId, ManagedType.Location)

            sysToolsMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SetWindowsUpdateDefaults"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerSetWindowsUpdateDefaultsCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            ' The nested submenu is filled completely before being attached below.
            Dim nav As New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "WindowsUpdateSettings"), Nothing)

            nav.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DisableUserAccessToWindowsUpdate"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerDisableAccessToWindowsUpdateCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            nav.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "EnableUserAccessToWindowsUpdate"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerEnableAccessToWindowsUpdateCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            nav.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ForceWindowsUpdateToRun"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerForceWindowsUpdateToRunCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            nav.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SetWSUSServerAddress"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerSetWsusServerAddressCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            nav.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SetWindowsUpdateForEvvaLinOnly"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerSetWindowsUpdateForEvvaLinOnlyCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            nav.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DisableWindowsUpdate"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerDisableWindowsUpdateCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            nav.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "InstallTheWindowsUpdateAgent"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerInstallWindowsUpdateAgentCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            ' Attached after the defaults entry, so Windows Update Settings is the second child of
            ' System Tools.
            sysToolsMenuItems.Children.Add(nav, False)

            sysToolsMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ReattemptFailedPatches"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerReattemptFailedPatchesCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            ' The Deploy Patches submenu holds the security-patch and approved-patch deployments.
            Dim patchNav As New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DeployPatches"), Nothing)

            patchNav.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DeployAllSecurityPatches"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerDeployAllSecurityPatchesCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            patchNav.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DeployApprovedPatches"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerDeployApprovedPatchesCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject))

            sysToolsMenuItems.Children.Add(patchNav, False)

            sysToolsMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "FullSystemVirusScan"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerFullSystemVirusScanCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            sysToolsMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UpdateVirusDefs"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerUpdateVirusDefsCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            ' SystemTools-category custom commands come last, behind their own separator.
            Dim customCommands = ContextMenuServiceHelper.GetCustomCommands(ManagedEnums.CustomCommandCategory.SystemTools, _dal)
            If (customCommands.Count > 0) Then
                sysToolsMenuItems.Children.Add(
                    New ContextMenuSeparator(), True)
                sysToolsMenuItems.Children.AddRange(customCommands, True)
            End If

        End Sub
        ''' <summary>
        ''' File holds a single fixed Disk Cleanup entry followed by any Files-category custom
        ''' commands.
        ''' </summary>
        Private Sub AddFileCommands(fileMenuItems As ContextMenuItem, locationId As Integer)
            Dim targetedObject As New TargetedObject(locationId, ManagedType.Location)

            fileMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "DiskCleanup"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerDiskCleanupCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            ' Same rule as the other helpers: the separator is added only together with at least
            ' one custom command.
            Dim customCommands = ContextMenuServiceHelper.GetCustomCommands(ManagedEnums.CustomCommandCategory.Files, _dal)
            If (customCommands.Count > 0) Then
                fileMenuItems.Children.Add(
                    New ContextMenuSeparator(), True)
                fileMenuItems.Children.AddRange(customCommands, True)
            End If

        End Sub
        ''' <summary>
        ''' Adds only custom commands of the UserAndDesktop category, preceded by a separator when
        ''' any exist; the cmdSvc and targetedObject values are not read.
        ''' </summary>
        Private Sub AddUserDesktopCommands(usersDesktopMenuItems As ContextMenuItem, cmdSvc As IxbeDor.Services.CommandService.CommandService, locationId As Integer)
            Dim targetedObject As New TargetedObject(locationId, ManagedType.Location)

            ' With no UserAndDesktop custom commands the target menu is left unchanged.
            Dim customCommands = ContextMenuServiceHelper.GetCustomCommands(ManagedEnums.CustomCommandCategory.UserAndDesktop, _dal)
            If (customCommands.Count > 0) Then
                usersDesktopMenuItems.Children.Add(
                    New ContextMenuSeparator(), True)
                usersDesktopMenuItems.Children.AddRange(customCommands, True)
            End If

        End Sub
        ''' <summary>
        ''' Fills Shutdown with eight fixed power entries in display order, from Hibernate to
        ''' Shutdown, then PowerState-category custom commands.
        ''' </summary>
        Private Sub AddShutdownCommands(shutdownMenuItems As ContextMenuItem, locationId As Integer)
            Dim targetedObject As New TargetedObject(locationId, ManagedType.Location)

            shutdownMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Hibernate"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerHibernateCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            shutdownMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Logoff"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerLogoffCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            shutdownMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Reboot"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerRebootCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            shutdownMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "RebootToSafeMode"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerRebootToSafemodeCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            shutdownMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "RebootToSafeModeCommandPrompt"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerRebootToSafemodeCommandPromptCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            shutdownMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "LastKnownGood"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerRebootToLastKnownGoodCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            shutdownMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Suspend"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerSuspendCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            shutdownMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Shutdown"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerShutdownCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            ' Custom power commands come after a separator, only when some exist.
            Dim customCommands = ContextMenuServiceHelper.GetCustomCommands(ManagedEnums.CustomCommandCategory.PowerState, _dal)
            If (customCommands.Count > 0) Then
                shutdownMenuItems.Children.Add(
                    New ContextMenuSeparator(), True)
                shutdownMenuItems.Children.AddRange(customCommands, True)
            End If

        End Sub
        ''' <summary>
        ''' Fills Remote Agent with six fixed entries. Unlike the other helpers it performs no
        ''' custom-command lookup, so this submenu never gains a separator.
        ''' </summary>
        Private Sub AddAgentCommands(agentMenuItems As ContextMenuItem, locationId As Integer)
            Dim targetedObject As New TargetedObject(locationId, ManagedType.Location)

            agentMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "ForceRemoteToUpdate"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerForceRemoteAgentUpdateCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            agentMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SendRemoteAgentErrorLog"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerSendRemoteAgentErrorLogCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            agentMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UninstallRemoteAgent"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerUninstallRemoteAgentCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            agentMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "RestartRemoteAgent"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerRestartRemoteAgentCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            agentMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "UpdatePlugins"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerUpdatePluginsCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

            agentMenuItems.Children.Add(
                New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "Tracing"), TryCast(MireVia.Commands.CommandHelpers.GetCommand(Constants.ComputerTracingCommandGuid), IxbeDor.Interfaces.IPermissionCommand), targetedObject), False)

        End Sub
        ''' <summary>
        ''' Adds one Send Message leaf straight into the menu it is given, which is Commands itself.
        ''' </summary>
        Private Sub AddMessageCommands(commandsContextMenu As IxbeDor.Interfaces.IContextMenuItem, locationId As Integer)
            Dim targetedObject As New TargetedObject(locationId, ManagedType.Location)
            ' The command comes from GetPermissionCommand rather than the TryCast over GetCommand
            ' used elsewhere in this class.
            Dim sendMessageMenuItem As New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "SendMessage"), MireVia.Commands.CommandHelpers.GetPermissionCommand(Constants.ComputerSendMessageCommandGuid), targetedObject)
            commandsContextMenu.Children.Add(sendMessageMenuItem)
        End Sub

        ''' <summary>
        ''' Wake-on-LAN targets the location's computers individually instead of the location, so
        ''' the item carries a sequence of Computer models.
        ''' </summary>
        Private Sub AddNetworkCommands(commandsContextMenu As IxbeDor.Interfaces.IContextMenuItem, locationId As Integer)
            ' The ids come from _dal, not from getComputerIDsFromLocation as in the permission
            ' loop, so the two lists are read from different sources.
            Dim computerIds = _dal.GetAllComputerIdsForLocationId(locationId)
            ' Each numeric id becomes a Computer whose Id is its string form; for example, ids 12
            ' and 40 give Computers with Id "12" and "40". Select is deferred, so these objects
            ' are created each time the sequence is enumerated, not on this line.
            Dim targetedObject As IEnumerable(Of Computer) = computerIds.Select(Function(converter) New Computer() With {.Id = converter.ToString})
            ' The computer sequence is handed to the menu item as its target in place of a
            ' TargetedObject.
            Dim wakeOnLANMenuItem As New ContextMenuItem(LocalizationService.GetString("ComputerScreen", "WakeOnLANPacket"), MireVia.Commands.CommandHelpers.GetPermissionCommand(Constants.ComputerWakeOnLANPacketCommandGuid), targetedObject)
            commandsContextMenu.Children.Add(wakeOnLANMenuItem)
        End Sub

    End Class
End Namespace
