' Builds and exposes the computer management screen's state: the workspace menus, the list of
' minimized tiles, audit entries for maximized tiles, search items made from context menus, and
' the bindable properties and commands. Tiles are found by Guid. The automation and device
' workspaces use _dataTileLookup, and the plugin workspace uses the new and legacy plugin tile
' lists. CurrentWorkspace picks the active workspace out of four. GetMinimizedTiles combines it
' with MaximizedTile and MaximizedLegacyPluginTile to decide which tiles remain minimized. Several
' members are keyed by _computerId, including the context menu helper, the remembered user
' selection and the redirector permission check. Most setters pass the property's name to
' SetProperty as a literal string, and that string does not change when the property is renamed.
Imports System.Collections.ObjectModel
Imports EvvaLin.Localization.LocalizationDictionaries
Imports System.Runtime.CompilerServices
Imports EvvaLin.ApiModels
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.RepositoryAccess
Imports EvvaLinCommon
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Classes.Constants
Imports IxbeDor.Controls.SearchMenu.Classes
Imports IxbeDor.Controls.SearchMenu.Interfaces
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Interfaces
Imports IxbeDor.Services
Imports IxbeDor.ViewModels
Imports MireVia.Classes.ContextMenuHelper
Imports MireVia.Classes.ContextMenuHelper.Interfaces
Imports MireVia.Classes.ScreenConnect
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Classes.Enums.DataTiles
Imports MireVia.ComputerScreen.Commands
Imports MireVia.ComputerScreen.Interfaces
Imports MireVia.ComputerScreen.Utilities
Imports MireVia.ComputerScreen.ViewModels.DataTiles
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Interfaces
Imports MireVia.MessagingService.Models
Imports MireVia.MessagingService.Notifications
Imports MireVia.MessagingService.Utilities
Imports MireVia.RemoteConnections.RemoteOutErrors
Imports MireVia.RemoteConnections.Tunnels.Controls
Imports MireVia.RemoteConnections.Tunnels.Controls.ViewModels
Imports MireVia.RemoteConnections.Tunnels.Managers
Imports MireVia.RemoteConnections.Tunnels.Screenconnect
Imports MireVia.ViewModels.Navigation
Imports GardaVia

Namespace ComputerScreen.ViewModels
    Partial Public NotInheritable Class ComputerScreenViewModel : Inherits ViewModelBase : Implements IDisposable

#Region "Private Methods"

        ''' <summary>
        ''' Clears and sets up workspaces and global menu items
        ''' </summary>
        Private Sub RebuildWorkspaceMenus()
            'setup custom workspace menu
            SetupCustomWorkspaceMenu()

            'setup automation and device workspace menu
            For Each w As Workspace In {AutomationWorkspace, DeviceWorkspace}
                ' Menu items are rebuilt from scratch on each call, so entries for tiles that have
                ' become hidden or inaccessible are dropped.
                w.MenuItems.Clear()

                'create list of tiles visible to the current user to add to the workspace menu as the "maximize a specific tile" options
                Dim tiles As New List(Of IDataTileViewModel)
                ' Guids that are not in _dataTileLookup are skipped silently here, whereas
                ' GetMinimizedTiles logs them.
                For Each tileGuid In w.TileGuids
                    Dim tile As IDataTileViewModel = Nothing
                    ' A tile qualifies when its category matches the workspace, it is accessible
                    ' and visible, and it is maximizable. A tile that does not implement
                    ' IComputerScreenDataTileViewModel has no IsMaximizable flag, so it passes
                    ' that test.
                    If _dataTileLookup.TryGetValue(tileGuid, tile) AndAlso (tile.Category = w.Category AndAlso (Not TypeOf tile Is IComputerScreenDataTileViewModel OrElse CType(tile, IComputerScreenDataTileViewModel).IsMaximizable) AndAlso tile.IsAccessible AndAlso tile.IsVisible) Then
                        tiles.Add(tile)
                    End If
                Next

                'add those tiles to the workspace's menu
                For Each tile In tiles.OrderBy(Function(t) t.Name)
                    'create workspace menu item and bind the command to the ComputerScreen
                    Dim menuItem As New WorkspaceMenuItem(tile.Name, tile.Guid, MireVia.ComputerScreen.Interfaces.IWorkspaceMenuItem.MenuItemMode.DataTile, MaximizeWorkspaceTileCommand) With {
                        .CommandParameter = New KeyValuePair(Of Guid, Guid)(w.Guid, tile.Guid)
                    }

                    'add it to the global menu item list
                    w.MenuItems.Add(menuItem)
                Next
            Next
        End Sub

        ''' <summary>
        ''' Collects the active workspace's tiles that belong in the minimized list, in the order of
        ''' its TileGuids. A tile is kept when it is found, is in neither maximized slot, is visible
        ''' and accessible, and is not an IPitaTileViewModel. An active workspace is required,
        ''' because CurrentWorkspace yields Nothing when none is active.
        ''' </summary>
        Private Function GetMinimizedTiles() As IEnumerable(Of IDataTileViewModel)
            Dim tileList As New List(Of IDataTileViewModel)
            For Each tileGuid In CurrentWorkspace.TileGuids
                Dim tile As IDataTileViewModel = Nothing
                Dim foundTile As Boolean = False
                ' Plugin tiles are resolved from the plugin lists rather than _dataTileLookup. The
                ' new plugin list is searched first and the legacy list only on a miss, so a Guid
                ' present in both resolves to the new tile.
                If CurrentWorkspace Is PluginWorkspace Then
                    foundTile = NewPluginTiles.TryGetTileByGuid(tileGuid, tile) OrElse LegacyPluginTiles.TryGetTileByGuid(tileGuid, tile)
                Else
                    foundTile = _dataTileLookup.TryGetValue(tileGuid, tile)
                End If

                ' A Guid with no matching tile is logged with the workspace name and skipped
                ' rather than stopping the loop.
                If Not foundTile Then
                    Log("GetMinimizedTiles: {0}'s tile {1} not found", {CurrentWorkspace.Name, tileGuid})
                ElseIf Not tile Is MaximizedTile AndAlso Not tile Is MaximizedLegacyPluginTile AndAlso tile.IsVisible AndAlso tile.IsAccessible AndAlso Not TypeOf tile Is IPitaTileViewModel Then
                    tileList.Add(tile)
                End If
            Next

            Return tileList
        End Function

        ''' <summary>
        ''' Writes an audit entry for a maximized tile, choosing an action id and a display name by
        ''' the kind of tile. Legacy plugin tiles are checked first, then other plugin tiles, then
        ''' core tiles, which are mapped by Guid through DataTileCoreGuidToEnumDict. Every exception
        ''' is logged and swallowed, so a failed audit does not propagate to the caller.
        ''' </summary>
        Private Sub AuditTileMaximizedAction(tile As IDataTileViewModel)
            ' These defaults cover a core tile that has no display-text mapping.
            Dim actionId As ComputerScreenDataTile = 0
            Dim tileName As String = "A tile"

            Try
                ' The legacy check comes first, so a LegacyPluginDataTileViewModel is recorded as
                ' LegacyPlugin whatever its Type reports.
                If TypeOf tile Is LegacyPluginDataTileViewModel Then
                    actionId = ComputerScreenDataTile.LegacyPlugin
                    ' A blank or whitespace name falls back to a fixed label, so a legacy tile
                    ' named "  " is audited as "Legacy Plugin".
                    tileName = If(String.IsNullOrWhiteSpace(tile.Name), "Legacy Plugin", tile.Name)
                ElseIf tile.Type = DataTileType.Plugin Then
                    actionId = ComputerScreenDataTile.GenericPlugin
                    tileName = If(String.IsNullOrWhiteSpace(tile.Name), "Generic Plugin", tile.Name)
                Else
                    ' On a miss, TryGetValue sets actionId to 0. IsDefined then decides whether
                    ' the enum's display text replaces "A tile".
                    DataTileCoreGuidToEnumDict.TryGetValue(tile.Guid, actionId)
                    If [Enum].IsDefined(GetType(ComputerScreenDataTile), actionId) Then
                        tileName = AttributeHelpers.GetDisplayTextAttribute(actionId)
                    End If
                End If

                ' Only the last argument is cut to 100 characters: a 130-character plugin name is
                ' stored there as its first 100 characters, while the message text keeps the full
                ' name.
                g_Audit.AuditAction($"{tileName} was maximized in the Computer Management Window",
                                    224, actionId,
                                    Nothing, String.Empty,
                                    tile.Guid.ToString, If(tileName.Length > 100, tileName.Substring(0, 100), tileName))
            Catch ex As Exception
                g_Logger.LogException(ex, Nothing)
            End Try
        End Sub

        ''' <summary>
        ''' Creates a searchable item out of a context menu item or context submenu recursively
        ''' </summary>
        ''' <param name="item">Item to convert</param>
        Private Function ContextMenuBaseItemToSearchable(item As IContextMenuBaseItem) As ISearchable
            ' A submenu becomes a SearchableFamily whose children are converted by recursing into
            ' this method, so nested menus of any depth map to nested families.
            Dim contextSubMenu As IContextSubMenu = TryCast(item, IContextSubMenu)
            If contextSubMenu IsNot Nothing Then
                ' The item's Icon is converted to a nullable Integer for the family's icon.
                Dim searchableFamily As New SearchableFamily(item.DisplayText, CType(item.Icon, Integer?))

                For Each action As IContextMenuBaseItem In contextSubMenu.Children
                    ' A child that is neither a submenu nor a command item converts to Nothing and
                    ' is still added to the family.
                    searchableFamily.Children.Add(ContextMenuBaseItemToSearchable(action), False)
                Next

                Return searchableFamily

            Else
                ' The name is fully qualified because IxbeDor.Interfaces, also
                ' imported, declares its own IContextMenuItem.
                Dim contextMenuItem As MireVia.Classes.ContextMenuHelper.Interfaces.IContextMenuItem = TryCast(item, MireVia.Classes.ContextMenuHelper.Interfaces.IContextMenuItem)
                ' A leaf command item becomes a SearchableResult that carries the item's Command
                ' and Tag.
                If contextMenuItem IsNot Nothing Then
                    Return New SearchableResult(item.DisplayText, contextMenuItem.Command, Nothing, Nothing, contextMenuItem.Tag)
                End If
            End If

            ' Reached only for items that are neither a submenu nor a command item.
            Return Nothing
        End Function

#End Region

#Region "Public/Friend Properties"

        ''' <summary>
        ''' GetMinimizedTiles compares this by reference to keep the maximized core tile out of the
        ''' minimized list.
        ''' </summary>
        Public Property MaximizedTile As IDataTileViewModel
            Get
                Return _maximizedTile
            End Get
            Set
                SetProperty(_maximizedTile, Value, "MaximizedTile")
            End Set
        End Property

        ''' <summary>
        ''' A separate slot for a maximized legacy plugin tile. GetMinimizedTiles excludes it the
        ''' same way as MaximizedTile.
        ''' </summary>
        Public Property MaximizedLegacyPluginTile As IDataTileViewModel
            Get
                Return _maximizedLegacyPluginTile
            End Get
            Set
                SetProperty(_maximizedLegacyPluginTile, Value, "MaximizedLegacyPluginTile")
            End Set
        End Property

        Public ReadOnly Property MinimizedTiles As BindableCollection(Of IDataTileViewModel)
            Get
                Return _minimizedTiles
            End Get
        End Property

        Public ReadOnly Property CurrentDataTileViewModels As BindableCollection(Of IDataTileViewModel)
            Get
                Return _currentDataTileViewModels
            End Get
        End Property

        Public ReadOnly Property ComputerShortcutList As BindableCollection(Of GeneralComputerInfo)
            Get
                Return _computerShortcutList
            End Get
        End Property

        Public ReadOnly Property Users As ObservableCollection(Of ComputerUserViewModel)
            Get
                Return _users
            End Get
        End Property

        Public Property SelectedUserIndex As Integer
            Get
                Return _selectedUserIndex
            End Get
            Set
                ' The steps below run on every assignment, even when the value has not changed.
                SetProperty(_selectedUserIndex, Value, "SelectedUserIndex")
                ' Remembers the index for the current _computerId in _selectedUserLookup. The
                ' update lambda ignores the stored index and writes the new one.
                _selectedUserLookup.AddOrUpdate(_computerId, Value, Function(id, index) Value)

                ' The console id is refreshed only when a helper is registered for this computer,
                ' and this happens before UpdateComputerUser runs.
                If ContextMenuHelper IsNot Nothing Then
                    ContextMenuHelper.UpdateConsoleId(GetConsoleId())
                End If
                UpdateComputerUser()
            End Set
        End Property

        ''' <summary>
        ''' Gets the general computer info for this computer
        ''' </summary>
        Public Property GeneralComputerInfo As GeneralComputerInfo
            Get
                Return _generalComputerInfo
            End Get
            Private Set
                SetProperty(_generalComputerInfo, Value, "GeneralComputerInfo")
            End Set
        End Property

        Public Property AutomationWorkspace As IWorkspace
            Get
                Return _automationWorkspaceTile
            End Get
            Private Set
                SetProperty(_automationWorkspaceTile, Value, "AutomationWorkspace")
            End Set
        End Property

        Public Property DeviceWorkspace As IWorkspace
            Get
                Return _deviceWorkspaceTile
            End Get
            Private Set
                SetProperty(_deviceWorkspaceTile, Value, "DeviceWorkspace")
            End Set
        End Property

        Public Property PluginWorkspace As IWorkspace
            Get
                Return _pluginWorkspace
            End Get
            Private Set
                SetProperty(_pluginWorkspace, Value, "PluginWorkspace")
            End Set
        End Property

        Public Property CurrentCustomWorkspace As IWorkspace
            Get
                Return _currentCustomWorkspace
            End Get
            Private Set
                SetProperty(_currentCustomWorkspace, Value, "CurrentCustomWorkspace")
            End Set
        End Property

        Public Property IsOverlayVisible As Boolean
            Get
                Return _isOverlayVisible
            End Get
            Private Set
                SetProperty(_isOverlayVisible, Value, "IsOverlayVisible")
            End Set
        End Property

        Public Property IsSearchMenuOpen As Boolean
            Get
                Return _isSearchMenuOpen
            End Get
            Set
                SetProperty(_isSearchMenuOpen, Value, "IsSearchMenuOpen")
            End Set
        End Property

        Public ReadOnly Property SearchMenuItems As BindableCollection(Of ISearchable)
            Get
                Return _searchMenuItems
            End Get
        End Property

        Public ReadOnly Property SearchMenuStatics As BindableCollection(Of ISearchableStatic)
            Get
                Return _searchMenuStatics
            End Get
        End Property

        ''' <summary>
        ''' Returns the helper registered for the current _computerId, or Nothing when none exists,
        ''' which is why SelectedUserIndex checks for Nothing first.
        ''' </summary>
        Public ReadOnly Property ContextMenuHelper As ContextMenuHelper
            Get
                If _contextMenuHelpers.ContainsKey(_computerId) Then
                    Return _contextMenuHelpers(_computerId)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Property NextStatus As String
            Get
                Return _nextStatus
            End Get
            Private Set
                SetProperty(_nextStatus, Value, "NextStatus")
            End Set
        End Property

        ''' <summary>
        ''' THE QUEUE
        ''' </summary>
        Public ReadOnly Property NotificationQueue As Queue(Of INotificationMessage)
            Get
                Return _notificationQueue
            End Get
        End Property

        Public ReadOnly Property Notifications As ObservableCollection(Of INotificationMessage)
            Get
                Return _notifications
            End Get
        End Property

        Public Property CurrentNotification As INotificationMessage
            Get
                Return _currentNotification
            End Get
            Set
                SetProperty(_currentNotification, Value, "CurrentNotification")
            End Set
        End Property

        Public Property UnviewedNotificationsCount As Integer
            Get
                Return _unviewedNotificationsCount
            End Get
            Set
                SetProperty(_unviewedNotificationsCount, Value, "UnviewedNotificationsCount")
            End Set
        End Property

        Public ReadOnly Property PluginShortcuts As BindableCollection(Of IShortcutItem)
            Get
                Return _pluginShortcuts
            End Get
        End Property

        Public ReadOnly Property PluginActionItems As BindableCollection(Of IActionItemViewModel)
            Get
                Return _pluginActionItems
            End Get
        End Property

        Public Property ContextChanging As Boolean
            Get
                Return _contextChanging
            End Get
            Set
                SetProperty(_contextChanging, Value, "ContextChanging")
            End Set
        End Property

        ''' <summary>
        ''' Checked against _computerId, whereas RedirectorsContextMenu checks against
        ''' GeneralComputerInfo.ComputerId.
        ''' </summary>
        Public ReadOnly Property HasRedirectorsPermission As Boolean
            Get
                Return g_Permissions.ComputerAccess(ComputerPermissions.Redirector, _computerId)
            End Get
        End Property

        Public ReadOnly Property RedirectorsContextMenu As IList(Of IxbeDor.Classes.ContextMenuItem)
            Get
                ' Every read rebuilds the menu. The previous items are disposed and the list is
                ' cleared, so a list returned by an earlier read changes on the next read.
                For Each item As IxbeDor.Classes.ContextMenuItem In _redirectorsContextMenu
                    item.Dispose()
                Next
                _redirectorsContextMenu.Clear()

                ' GeneralComputerInfo must be set before this property is read. Without redirector
                ' permission the emptied list is returned, so no stale entries remain.
                If Not g_Permissions.ComputerAccess(ComputerPermissions.Redirector, GeneralComputerInfo.ComputerId) Then
                    Return _redirectorsContextMenu
                End If

                'build its context menu
                For Each item In GetAgentRedirectorMenus(GeneralComputerInfo.ComputerId).MenuItems
                    ' Each entry of the agent's redirector menu is converted, and the cast
                    ' requires every entry to be a System.Windows.Forms.MenuItem.
                    _redirectorsContextMenu.Add(RedirectorItemToContextMenuItem(CType(item, System.Windows.Forms.MenuItem)))
                Next

                'add the close tunnel option if tunnels are enabled
                Dim disableTunnels = False
                ' TryParse leaves False when the value is missing or cannot be parsed. Only "true"
                ' in any letter case disables the close-tunnel entry, while "yes" or "1" do not.
                Boolean.TryParse(objConfig.Prop("DISABLETUNNELS", ""), disableTunnels)
                ' The close option is appended after all redirector entries, and only for a
                ' computer that reports tunnel support.
                If Not disableTunnels AndAlso GeneralComputerInfo.SupportsTunnels Then
                    _redirectorsContextMenu.Add(New IxbeDor.Classes.ContextMenuItem(Localize("ComputerScreen", "CloseTunnel"), LegacyCloseTunnelCommand, Nothing, False, IxbeDor.Interfaces.IContextMenuItem.SubItemSelectionMode.None))
                End If

                Return _redirectorsContextMenu
            End Get
        End Property

        Public ReadOnly Property IsComputerConnected As Boolean
            Get
                ' False while GeneralComputerInfo has not been loaded, and also when the computer
                ' is offline.
                Return (GeneralComputerInfo IsNot Nothing AndAlso GeneralComputerInfo.IsOnline)
            End Get
        End Property

        Public Property TunnelViewModel As TunnelControlViewModel
            Get
                Return _tunnelViewModel
            End Get
            Private Set
                SetProperty(_tunnelViewModel, Value, "TunnelViewModel")
            End Set
        End Property

        <Obsolete("This will no longer apply in v12")>
        Private ReadOnly Property UsingNewTunnels As Boolean
            Get
                ' The config value is read once per view model and cached in the nullable field,
                ' so later config changes are not seen by this instance.
                If Not _usingNewTunnels.HasValue Then
                    'figure out which tunnel backend to use based on the config option
                    Dim useNewTunnels = False
                    ' A missing or unparsable value yields False, so UsingNewTunnels stays False
                    ' unless the setting is "true" in any letter case.
                    Boolean.TryParse(objConfig.Prop("NewTunnels", "False"), useNewTunnels)

                    _usingNewTunnels = useNewTunnels
                End If

                Return _usingNewTunnels.Value
            End Get
        End Property

        <Obsolete("Use WindowService in v12")>
        Public ReadOnly Property DialogService As IDialogService
            Get
                Return _dialogService
            End Get
        End Property

        Private ReadOnly Property Workspaces As IList(Of IWorkspace)
            Get
                Return _workspaces
            End Get
        End Property

        ''' <summary>
        ''' Readonly list of environment plugin tiles, built dynamically based on plugins that are registered in the apps database
        ''' </summary>
        Private ReadOnly Property LegacyPluginTiles As IList(Of LegacyPluginDataTileViewModel)
            Get
                Return _legacyPluginTiles
            End Get
        End Property

        Private ReadOnly Property NewPluginTiles As IList(Of IComputerScreenPluginDataTileViewModel)
            Get
                Return _newPluginTiles
            End Get
        End Property

        <Obsolete("Replace with REST or something in v12")>
        Private ReadOnly Property UnitOfWorkFactory As IUnitOfWorkFactory
            Get
                Return _unitOfWorkFactory
            End Get
        End Property

        Private ReadOnly Property MessagingService As IMessagingService
            Get
                ' Returns the shared Instance on each access rather than holding its own
                ' reference.
                Return MireVia.MessagingService.MessagingService.Instance
            End Get
        End Property

        ''' <summary>
        ''' Readonly list of custom workspace display items, for allowing a reindexing of workspace tiles
        ''' </summary>
        Private ReadOnly Property CustomWorkspaces As IList(Of IWorkspace)
            Get
                Return _customWorkspaces
            End Get
        End Property

        Private ReadOnly Property CurrentWorkspace As IWorkspace
            Get
                ' Workspaces are checked in this order, so when several report IsActive the custom
                ' one wins, then automation, device and plugin. The result is Nothing when none is
                ' active, and every workspace reached before a match must be non-null.
                Return {CurrentCustomWorkspace, AutomationWorkspace, DeviceWorkspace, PluginWorkspace}.FirstOrDefault(Function(w) w.IsActive)
            End Get
        End Property

        Public ReadOnly Property ChangeWorkspaceCommand As RelayCommand
            Get
                Return _changeWorkspaceCommand
            End Get
        End Property

        Public ReadOnly Property DeleteContextCommand As RelayCommand
            Get
                Return _deleteContextCommand
            End Get
        End Property

        ''' <summary>
        ''' Bound to each menu item built in RebuildWorkspaceMenus. The parameter is a KeyValuePair
        ''' of the workspace Guid and the tile Guid.
        ''' </summary>
        Public ReadOnly Property MaximizeWorkspaceTileCommand As RelayCommand
            Get
                Return _maximizeWorkspaceTileCommand
            End Get
        End Property

        Public ReadOnly Property MaximizeMinimizedTileCommand As RelayCommand
            Get
                Return _maximizeMinimizedTileCommand
            End Get
        End Property

        Public ReadOnly Property PopoutViceroyCommand As RelayCommand
            Get
                Return _popoutViceroyCommand
            End Get
        End Property

        Public ReadOnly Property DeleteViceroyCommand As RelayCommand
            Get
                Return _deleteViceroyCommand
            End Get
        End Property

        Public ReadOnly Property OpenWorkspaceEditorCommand As RelayCommand
            Get
                Return _openWorkspaceEditorCommand
            End Get
        End Property

        Public ReadOnly Property SearchMenuDataTileCommand As RelayCommand
            Get
                Return _searchMenuDataTileCommand
            End Get
        End Property

        Public ReadOnly Property RunCommand As RelayCommand
            Get
                Return _runCommand
            End Get
        End Property

        Public ReadOnly Property EditConfigurationCommand As RelayCommand
            Get
                Return _editConfigurationCommand
            End Get
        End Property

        Public ReadOnly Property OpenCommandPromptCommand As RelayCommand
            Get
                Return _openCommandPromptCommand
            End Get
        End Property

        Public ReadOnly Property OpenTelnetCommand As RelayCommand
            Get
                Return _openTelnetCommand
            End Get
        End Property

        Public ReadOnly Property ShowComputerHistoryCommand As RelayCommand
            Get
                Return _showComputerHistoryCommand
            End Get
        End Property

        Public ReadOnly Property OpenScreenshotsCommand As RelayCommand
            Get
                Return _openScreenshotsCommand
            End Get
        End Property

        Public ReadOnly Property OpenChatCommand As RelayCommand
            Get
                Return _openChatCommand
            End Get
        End Property

        Public ReadOnly Property ChangeContextCommand As RelayCommand
            Get
                Return _changeContextCommand
            End Get
        End Property

        Public ReadOnly Property MarkNotificationsReadCommand As RelayCommand
            Get
                Return _markNotificationsReadCommand
            End Get
        End Property

        Public ReadOnly Property ClearNotificationsCommand As RelayCommand
            Get
                Return _clearNotificationsCommand
            End Get
        End Property

        Public ReadOnly Property ToggleNetworkProbeCommand As RelayCommand
            Get
                Return _toggleNetworkProbeCommand
            End Get
        End Property

        Public ReadOnly Property LegacyCloseTunnelCommand As RelayCommand
            Get
                Return _legacyCloseTunnelCommand
            End Get
        End Property

        Public ReadOnly Property ShowTunnelInfoCommand As RelayCommand
            Get
                Return _showTunnelInfoCommand
            End Get
        End Property

        Public ReadOnly Property ToggleAgentMasterModeCommand As RelayCommand
            Get
                Return _toggleAgentMasterModeCommand
            End Get
        End Property

        Public ReadOnly Property MaintenanceModeCommand As RelayCommand
            Get
                Return _maintenanceModeCommand
            End Get
        End Property

        Public ReadOnly Property ToggleRunAgentAsLocalAccountCommand As RelayCommand
            Get
                Return _toggleRunAgentAsLocalAccountCommand
            End Get
        End Property

        Public ReadOnly Property ChangeComputerAssetTagCommand As RelayCommand
            Get
                Return _changeComputerAssetTagCommand
            End Get
        End Property

        Public ReadOnly Property ChangeComputerAssetDateCommand As RelayCommand
            Get
                Return _changeComputerAssetDateCommand
            End Get
        End Property

        Public ReadOnly Property ChangeComputerCommentCommand As RelayCommand
            Get
                Return _changeComputerCommentCommand
            End Get
        End Property

        Public ReadOnly Property ToggleFasTalkCommand As RelayCommand
            Get
                Return _toggleFasTalkCommand
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Decides whether a tile Guid may be maximized from the minimized list. Nothing yields
        ''' False, and any other parameter must be a boxed Guid, because DirectCast throws
        ''' InvalidCastException otherwise.
        ''' </summary>
        Private Function CanMaximizeMinimizedTile(param As Object) As Boolean
            ' A Static local in an instance method is kept per view model instance, so the query
            ' below is built only once per instance, on the first call.
            Static nonMaximizableTileGuids As IEnumerable(Of Guid) = Nothing

            If nonMaximizableTileGuids Is Nothing Then
                ' The LINQ query is deferred, so only the query object is cached. Each Contains
                ' call enumerates _dataTileLookup.Values again, which means tiles added later are
                ' taken into account.
                nonMaximizableTileGuids = _dataTileLookup.Values.OfType(Of IComputerScreenDataTileViewModel)().Where(Function(t) Not t.IsMaximizable).Select(Function(t) t.Guid)
            End If

            If param Is Nothing Then
                Return False
            Else
                ' A Guid whose tile has IsMaximizable set to False gives False. A Guid that is not
                ' in the lookup, or whose tile is not an IComputerScreenDataTileViewModel, gives
                ' True.
                Return Not nonMaximizableTileGuids.Contains(DirectCast(param, Guid))
            End If
        End Function

    End Class
End Namespace
