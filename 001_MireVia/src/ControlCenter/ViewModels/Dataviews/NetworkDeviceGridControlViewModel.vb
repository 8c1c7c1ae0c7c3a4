' View model for a grid of network devices. The grid is scoped by the base class's Target to a
' client, location or network device group, and a target key of 0 means unscoped. RefreshAction
' builds an infinite-scrolling list source from the REST repositories and wraps it as Items; that
' source's RelevantKeysObtained event then supplies the filtered and total counts and ends the
' loading state. Header combo buttons and row context menus are built lazily from permissions,
' scripts and plugin registrations, and ReloadButtonsAndContextMenus rebuilds them on the UI
' dispatcher. Messenger handlers registered in the constructor check the target and the list
' source's current keys, then start one of two shared timed actions: one reloads the menus and one
' queues a data refresh.
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Controls.GridControl.Classes
Imports IxbeDor.Interfaces
Imports IxbeDor.Controls.ComboButton.Classes
Imports IxbeDor.Controls.ComboButton.Interfaces
Imports IxbeDor.Controls.GridControl.Enums
Imports EvvaLin.Interfaces
Imports EvvaLin.Interfaces.Localization
Imports MireVia.MessagingService.Interfaces
Imports MireVia.MessagingService.Events
Imports IxbeDor.Services.WindowService.Interfaces
Imports EvvaLin.Models
Imports MireVia.MessagingService.Events.DataEvents
Imports EvvaLin.Repositories.REST
Imports MireVia.MessagingService.Events.UIEvents.ControlCenter
Imports EvvaLinCommon.PermissionsManager
Imports System.Windows.Input

Namespace ControlCenter.ViewModels.Dataviews
    ''' <summary>
    ''' Also supplies the text shown when the result set is empty, and hides the empty-result image.
    ''' </summary>
    Public Class NetworkDeviceGridControlViewModel
        Inherits BaseVolatileGridControlViewModel(Of NetworkDeviceModel)
        Implements IxbeDor.Controls.EmptyResultSetIndicator.Interfaces.IEmptyResultSpecs

        Private _dal As Global.MireVia.IControlCenterDAL
        Private _windowOpener As Global.MireVia.ControlCenter.IOpenWindow
        ''' <summary>
        ''' Set while HandleGridItemsAddedEventMessage rewrites the selection, so a nested call to
        ''' that handler during the rewrite returns at its guard.
        ''' </summary>
        Private _itemsUpdating As Boolean = False
        ''' <summary>
        ''' Handlers that affect buttons or menus start this action rather than rebuilding directly,
        ''' so several messages in a row go through one TimedAction instead of each causing its own
        ''' rebuild.
        ''' </summary>
        Private _timedContextAndButtonReload As TimedAction
        ''' <summary>
        ''' Shared by every data-change handler; its callback Refresh hands QueueRefresh to the UI
        ''' dispatcher.
        ''' </summary>
        Private _timedRefresh As TimedAction
        Private _localizationService As ILocalizationService = MireVia.Localization.LocalizationService.Instance
        Private _messagingService As IMessagingService = MireVia.MessagingService.MessagingService.Instance
        Private _groupNetworkDevicesRepo As GroupNetworkDeviceRepository

        Private ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property
        Private ReadOnly Property MessageService As IMessagingService
            Get
                Return _messagingService
            End Get
        End Property


        Private ReadOnly Property GroupNetworkDevicesRepo As GroupNetworkDeviceRepository
            Get
                If _groupNetworkDevicesRepo Is Nothing Then
                    ' Created on first use. _dal must be a ControlCenterREST, or the DirectCast
                    ' throws InvalidCastException.
                    _groupNetworkDevicesRepo = DirectCast(DirectCast(_dal, ControlCenterREST).GroupNetworkDeviceRepository, GroupNetworkDeviceRepository)
                End If
                Return _groupNetworkDevicesRepo
            End Get
        End Property

        Private _windowService As IWindowService

        Public ReadOnly Property WindowService As IWindowService
            Get
                Return _windowService
            End Get
        End Property

        Private _contextGenerator As ContextMenuService.ContextMenuService

        ''' <summary>
        ''' The dal is kept for counts, deletes and repositories. The window service shows
        ''' confirmations and dialogs. The window opener shows the device form.
        ''' </summary>
        Public Sub New(dal As Global.MireVia.IControlCenterDAL, windowService As IWindowService, windowOpener As Global.MireVia.ControlCenter.IOpenWindow)
            ' Passes the fixed grid Guid, which GetHeaderButtons also compares against plugin
            ' header items, and turns on infinite scrolling so Items comes from the list source
            ' built in RefreshAction.
            MyBase.New(Constants.NetworkDeviceGridControlGuid, Nothing, infiniteScrolling:=True)
            _dal = dal
            _windowService = windowService
            _windowOpener = windowOpener

            ' Parents dialogs raised through this window service, such as the removal
            ' confirmation, to the main control center object.
            _windowService.SetParent(MireVia.modMain.objControlCenter)

            'Register for events
            MessageService.Register(Of DataEvents.ImportEventMessage)(Me, Nothing, AddressOf HandleImportEventMessage)
            MessageService.Register(Of ModifyScriptEventMessage)(Me, Nothing, AddressOf HandleModifyScriptEventMessage)
            MessageService.Register(Of CachedItemUpdatedEventMessage)(Me, Nothing, AddressOf HandleCachedItemUpdatedEventMessage)
            MessageService.Register(Of ModifyNetworkDeviceEventMessage)(Me, Nothing, AddressOf HandleModifyNetworkDeviceEventMessage)
            MessageService.Register(Of PluginInvalidatedContextMenuEventMessage)(Me, Nothing, AddressOf HandlePluginInvalidatedContextMenuEventMessage)
            MessageService.Register(Of IObjectCreatedEventMessage(Of GroupNetworkDevice))(Me, Nothing, AddressOf HandleIObjectCreatedEventMessage)
            MessageService.Register(Of IObjectDeletedEventMessage(Of NetworkDevice))(Me, Nothing, AddressOf HandleIgnoreNetworkDeviceEventMessage)
            ' The Client, Location and Group registrations all name
            ' HandleIObjectModifiedEventMessage; VB overload resolution picks the overload whose
            ' parameter matches each message type.
            MessageService.Register(Of IObjectModifiedEventMessage(Of Client))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)
            MessageService.Register(Of IObjectModifiedEventMessage(Of Location))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)
            MessageService.Register(Of IObjectModifiedEventMessage(Of Group))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)
            MessageService.Register(Of GridItemsAddedEventMessage(Of NetworkDeviceModel))(Me, Nothing, AddressOf HandleGridItemsAddedEventMessage)

            ' Menus reload with a first argument of 1000 and data refreshes with 500. The direct
            ' call afterwards tries an immediate build, but that build only runs if IsLoaded is
            ' already set when the dispatcher runs it.
            _timedContextAndButtonReload = New TimedAction(1000, AddressOf ReloadButtonsAndContextMenus)
            _timedRefresh = New TimedAction(500, AddressOf Refresh)
            ReloadButtonsAndContextMenus()
        End Sub

        ''' <summary>
        ''' Created lazily from the same dal and reused by every GetContextMenuItems call.
        ''' </summary>
        Private ReadOnly Property ContextGenerator As ContextMenuService.ContextMenuService
            Get
                If _contextGenerator Is Nothing Then
                    _contextGenerator = New ContextMenuService.ContextMenuService(_dal)
                End If
                Return _contextGenerator
            End Get
        End Property

#Region " Properties "
        Public ReadOnly Property FileName As String
            Get
                Return "NetworkDeviceGridControlViewModel"
            End Get
        End Property

        Public ReadOnly Property EmptyResultDisplayMessage As String Implements IxbeDor.Controls.EmptyResultSetIndicator.Interfaces.IEmptyResultSpecs.EmptyResultDisplayMessage
            Get
                Return "There are currently no network devices to display"
            End Get
        End Property
        Public ReadOnly Property ShowEmptyResultImage As Boolean Implements IxbeDor.Controls.EmptyResultSetIndicator.Interfaces.IEmptyResultSpecs.ShowEmptyResultImage
            Get
                Return False
            End Get
        End Property

        Private _columns As IEnumerable(Of GridColumn)
        Public Overrides ReadOnly Property Columns As IEnumerable(Of GridColumn)
            Get
                If _columns Is Nothing Then
                    ' Built once and cached. PropertyName may be a dotted path into a nested
                    ' object, such as Client.Name or DeviceType.DeviceType. Order runs from 0 to
                    ' 17, and the last three entries (data in, data out, MAC) are flagged not
                    ' default.
                    _columns = New GridColumn() {New GridColumn() With {.Header = "Name", .PropertyName = "DeviceName", .IsDefault = True, .Order = 0},
                                               New GridColumn() With {.Header = "Model", .PropertyName = "ModelName", .IsDefault = True, .Order = 1},
                                               New GridColumn() With {.Header = "Manufacturer", .PropertyName = "ManufacturerName", .IsDefault = True, .Order = 2},
                                               New GridColumn() With {.Header = "Asset Date", .PropertyName = "DateAdded", .IsDefault = True, .Order = 3},
                                               New GridColumn() With {.Header = "Client", .PropertyName = "Client.Name", .IsDefault = True, .Order = 4},
                                               New GridColumn() With {.Header = "Location", .PropertyName = "Location.Name", .IsDefault = True, .Order = 5},
                                               New GridColumn() With {.Header = "Type", .PropertyName = "DeviceType.DeviceType", .IsDefault = True, .Order = 6},
                                               New GridColumn() With {.Header = "IP Address", .PropertyName = "LocalIPAddress", .IsDefault = True, .Order = 7},
                                               New GridColumn() With {.Header = "Description", .PropertyName = "Description", .IsDefault = True, .Order = 8},
                                               New GridColumn() With {.Header = "Flags", .PropertyName = "FlagsDisplay", .IsDefault = True, .Order = 9},
                                               New GridColumn() With {.Header = "Uptime", .PropertyName = "UptimeDisplay", .IsDefault = True, .Order = 10},
                                               New GridColumn() With {.Header = "Last Contact", .PropertyName = "LastContact", .IsDefault = True, .Order = 11},
                                               New GridColumn() With {.Header = "Alert Template", .PropertyName = "AlertAction.Name", .IsDefault = True, .Order = 12},
                                               New GridColumn() With {.Header = "Alert Message", .PropertyName = "AlertMessage", .IsDefault = True, .Order = 13},
                                               New GridColumn() With {.Header = "Status", .PropertyName = "Status", .IsDefault = True, .Order = 14},
                                               New GridColumn() With {.Header = "Data In", .PropertyName = "DataInDisplay", .IsDefault = False, .Order = 15, .ContentAlignment = IxbeDor.Controls.GridControl.Enums.ColumnContentAlignment.Right},
                                               New GridColumn() With {.Header = "Data Out", .PropertyName = "DataOutDisplay", .IsDefault = False, .Order = 16, .ContentAlignment = IxbeDor.Controls.GridControl.Enums.ColumnContentAlignment.Right},
                                               New GridColumn() With {.Header = "MAC", .PropertyName = "MACAddress", .IsDefault = False, .Order = 17}}
                End If
                Return _columns
            End Get
        End Property

        Private _rowMenuItems As IEnumerable(Of IContextMenuItem)
        Public Overrides ReadOnly Property RowMenuItems As IEnumerable(Of IContextMenuItem)
            Get
                ' Built on first access. ReloadButtonsAndContextMenus later replaces the cached
                ' list and raises RowMenuItems.
                If _rowMenuItems Is Nothing Then _rowMenuItems = GetContextMenuItems()
                Return _rowMenuItems
            End Get
        End Property

        Private _rowDoubleClickCommand As IPermissionCommand = New RelayCommand(AddressOf RowDoubleClickAction)
        Public Overrides ReadOnly Property RowDoubleClickCommand As IPermissionCommand
            Get
                Return _rowDoubleClickCommand
            End Get
        End Property

        Private Sub RowDoubleClickAction(param As Object)
            ' Opens the device form on its Main tab for the first selected row, passing 0 as the
            ' second argument.
            _windowOpener.NetworkDeviceForm(Selection.First.DeviceId, 0, frmNetDevice.NetworkDeviceTabPages.Main)
        End Sub
        ''' <summary>
        ''' Taken from the shared command helper by Guid. KeyBindings wraps it instead of binding it
        ''' directly.
        ''' </summary>
        Private _deleteCommand As IPermissionCommand = Commands.CommandHelpers.GetPermissionCommand(Constants.DeleteNetworkDeviceCommandGuid)
        Private _keyBindings As IEnumerable(Of KeyBinding)
        Public Overrides ReadOnly Property KeyBindings As IEnumerable(Of KeyBinding)
            Get
                If _keyBindings Is Nothing Then
                    ' The wrapper forwards Execute, CanExecute, MayExecute and MayExecuteChanges
                    ' to the shared delete command, adding the live Selection collection so the
                    ' Delete key acts on the current rows.
                    Dim deleteCommandWithSelection As IPermissionCommand = New RelayCommand(AddressOf _deleteCommand.Execute,
                                                                      AddressOf _deleteCommand.CanExecute,
                                                                      AddressOf _deleteCommand.MayExecute,
                                                                      _deleteCommand.MayExecuteChanges,
                                                                      Selection)

                    _keyBindings = New KeyBinding() {
                        New KeyBinding(deleteCommandWithSelection, Key.Delete, ModifierKeys.None)
                        }
                End If
                Return _keyBindings
            End Get
        End Property

        Private _headerItems As IBindableCollection(Of IComboButtonViewModel)
        Public Overrides ReadOnly Property HeaderItems As IBindableCollection(Of IComboButtonViewModel)
            Get
                ' Cached like RowMenuItems. ReloadButtonsAndContextMenus replaces it and raises
                ' HeaderItems.
                If _headerItems Is Nothing Then _headerItems = GetHeaderButtons()
                Return _headerItems
            End Get
        End Property

        Private _asyncListSource As EvvaLinListSource(Of NetworkDeviceModel)

        Private _devicesListSource As DAL.InfiniteScrolling.NetworkDevicesListSource

        ''' <summary>
        ''' Returns the wrapper built in RefreshAction, so it stays Nothing until the first refresh.
        ''' Every handler that tests Items for Nothing does nothing before then.
        ''' </summary>
        Public Overrides ReadOnly Property Items As IBindableCollection(Of NetworkDeviceModel)
            Get
                Return _asyncListSource
            End Get
        End Property

        Private _refreshCommand As ICommand = New RelayCommand(AddressOf RefreshAction)
        Public Overrides ReadOnly Property RefreshCommand As ICommand
            Get
                Return _refreshCommand
            End Get
        End Property

        ''' <summary>
        ''' Rebuilds the whole data pipeline for the current Target. It does not reload in place: a
        ''' fresh key source and a fresh wrapper replace the old ones.
        ''' </summary>
        Private Sub RefreshAction(param As Object)
            IsLoading = True
            IsLoaded = True

            ' Unhooks the old source first, so a late RelevantKeysObtained from a replaced source
            ' cannot overwrite the counts of the new one.
            If _devicesListSource IsNot Nothing Then RemoveHandler _devicesListSource.RelevantKeysObtained, AddressOf ListSource_RelevantKeysObtained
            ' Both repositories come from casting _dal to ControlCenterREST; any other dal type
            ' throws here.
            _devicesListSource = New DAL.InfiniteScrolling.NetworkDevicesListSource(DirectCast(_dal, ControlCenterREST).NetworkDeviceRepository, DirectCast(_dal, ControlCenterREST).GroupNetworkDeviceRepository)
            AddHandler _devicesListSource.RelevantKeysObtained, AddressOf ListSource_RelevantKeysObtained

            ' With no Target, TargetId and TargetType keep whatever defaults the list source
            ' starts with.
            If Target IsNot Nothing Then
                _devicesListSource.TargetId = Target.Key
                _devicesListSource.TargetType = Target.Type
            End If

            ' The previous wrapper is cleaned up before the field is replaced, because nothing
            ' else keeps a reference to it.
            If _asyncListSource IsNot Nothing Then _asyncListSource.Cleanup()
            _asyncListSource = New EvvaLinListSource(Of NetworkDeviceModel)(_devicesListSource)
            ' Needed because the Items getter just returns the field, so bindings would keep
            ' showing the old wrapper without this notification.
            NotifyPropertyChanged("Items")
        End Sub

        Private Sub ViewMonitorsAction(param As Object)
            _windowOpener.NetworkDeviceForm(Selection(0).DeviceId, 0, frmNetDevice.NetworkDeviceTabPages.Monitors)
        End Sub

        Private _removeNetworkDeviceFromGroupCommand As IPermissionCommand = New RelayCommand(AddressOf RemoveNetworkDeviceFromGroupAction, AddressOf CanRemoveNetworkDeviceFromGroup, AddressOf MayRemoveNetworkDeviceFromGroup, True)
        Public ReadOnly Property RemoveNetworkDeviceFromGroupCommand As IPermissionCommand
            Get
                Return _removeNetworkDeviceFromGroupCommand
            End Get
        End Property

        ''' <summary>
        ''' Decides from user permissions whether the command is offered at all: the target must be
        ''' a network device group and the user needs both the edit-group-items and delete-items
        ''' rights.
        ''' </summary>
        Private Function MayRemoveNetworkDeviceFromGroup(param As Object) As Boolean
            Return Target IsNot Nothing AndAlso
                Target.Type = EvvaLin.Interfaces.ManagedType.NetworkDeviceGroup AndAlso
                MireVia.modMain.g_Permissions.SystemAccess(UserPermissions._EditGroupItems) AndAlso
                MireVia.modMain.g_Permissions.SystemAccess(UserPermissions.DeleteItems)
        End Function

        ''' <summary>
        ''' Decides from state whether it can run now: a real group (key of 1 or more, so not the
        ''' unscoped key 0) and at least one selected row.
        ''' </summary>
        Private Function CanRemoveNetworkDeviceFromGroup(param As Object) As Boolean
            Return Target IsNot Nothing AndAlso
                Target.Type = ManagedType.NetworkDeviceGroup AndAlso
                Target.Key >= 1 AndAlso
                Selection IsNot Nothing AndAlso
                Selection.Any
        End Function

#End Region
        Private Function GetHeaderButtons() As BindableCollection(Of IComboButtonViewModel)
            ' Change notifications are held back while the buttons are added and released at the
            ' end, so bindings see one finished list rather than each Add.
            Dim items = New BindableCollection(Of IComboButtonViewModel) With {.SuppressCollectionChanged = True}

            ' The Scripts button appears only for users with the script-run right. A failure while
            ' loading script menus is logged, and the other buttons are still built.
            If MireVia.modMain.g_Permissions.SystemAccess(UserPermissions.ScriptRun) Then
                Try
                    Dim scriptsButton = New GridControlComboButtonViewModel(New List(Of ContextMenuItem), LocalizationService.GetString("Global", "Scripts", True), Guid.Empty, 149, True) With {.CommandParameter = Selection}
                    ' Script menu entries are fetched for network devices using the selected rows'
                    ' Ids converted to Int32.
                    For Each item As ContextMenuItem In ContextMenuService.ContextMenuServiceHelper.GetScriptContextMenus(_dal, (From x In Selection Select Convert.ToInt32(x.Id)), ManagedType.NetworkDevice, False, Nothing, Nothing, Nothing, True)
                        scriptsButton.Children.Add(item, False)
                    Next
                    items.Add(scriptsButton, False)
                Catch ex As Exception
                    MireVia.modMain.g_Logger.LogEvent("Unable to add scripts button in Network Device Grid. Message: " & ex.Message, Diagnostics.EventLogEntryType.Error, 1, False)
                End Try
            End If

            ' The commands button always follows Scripts, or comes first when Scripts is absent.
            items.Add(New CommandsComboButtonViewModel, False)

            Dim monitorsButton = New GridControlComboButtonViewModel(System.Linq.Enumerable.Empty(Of IContextMenuItem)(), LocalizationService.GetString("Global", "Monitors", True), Guid.Empty, 84, False) With {.CommandParameter = Selection}
            ' View Monitors is enabled only when exactly one row is selected. Create Monitor uses
            ' the shared custom-monitor command with the selection as its parameter.
            monitorsButton.Children.Add(New ContextMenuItem(LocalizationService.GetString("frmMain", "ViewMonitors", True), New RelayCommand(AddressOf ViewMonitorsAction, AddressOf IsOneItemSelected), Nothing, False, IContextMenuItem.SubItemSelectionMode.None), False)
            monitorsButton.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "CreateMonitor", True), Commands.CommandHelpers.GetPermissionCommand(Constants.AddCustomMonitorCommandGuid), Selection, False, IContextMenuItem.SubItemSelectionMode.None), False)
            items.Add(monitorsButton, False)

            Dim extraPluginItems As New Dictionary(Of Guid, ComboButtonViewModel)
            ' Only plugin header items registered for this grid's Guid are kept. They are keyed by
            ' their own Guid, so two registrations with the same Guid make Dictionary.Add throw.
            For Each item As IxbeDor.Integrations.Interfaces.IGridControlHeaderItem In MireVia.modMain.objPlugin.GridControlHeaderItems
                If item.GridControlGuid = Guid Then
                    extraPluginItems.Add(item.Guid, ClonePluginComboButton(item))
                End If
            Next

            'Add existing plugin items that were registered in the past 
            Static enablePanels As Guid = New Guid("DD6B02A7-45F2-4D0A-8B56-D0635C4FCBCC")
            ' The plugin item with this fixed Guid, when registered, goes first among the plugin
            ' buttons. The Static local keeps the Guid across calls.
            If extraPluginItems.ContainsKey(enablePanels) Then
                items.Add(extraPluginItems(enablePanels), False)
                extraPluginItems.Remove(enablePanels)
            End If

            ' The remaining plugin buttons are ordered by Header, so their order does not depend
            ' on registration order.
            For Each item In extraPluginItems.Values.OrderBy(Function(i) i.Header)
                items.Add(item, False)
            Next
            ' Every button, including cloned plugin buttons, receives the same live Selection as
            ' its command parameter.
            For Each button As IComboButtonViewModel In items
                button.CommandParameter = Selection
            Next

            items.SuppressCollectionChanged = False

            Return items
        End Function

        ''' <summary>
        ''' Starts from the generated network device menu tree for the selection, then adds a Remove
        ''' From Group entry when the grid shows a group.
        ''' </summary>
        Private Function GetContextMenuItems() As IEnumerable(Of IContextMenuItem)
            Dim returnval As New List(Of IContextMenuItem)
            returnval = ContextGenerator.BuildContextMenuTreeForTarget(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.NetworkDevice, Selection)

            ' Looked up once and kept across calls because it is Static. The insertion below is
            ' skipped if the send-to-group command is not registered.
            Static addToGroupCommand As ICommand = Commands.CommandServiceSingleton.Instance.GetCommand(Constants.SendToGroup)

            'Add Remove from Group Command only if it's a Network Device Group
            If Target IsNot Nothing AndAlso
                Target.Type = ManagedType.NetworkDeviceGroup AndAlso
                addToGroupCommand IsNot Nothing Then

                'Add item after 'Add To Group' menu item
                Dim insertAfterAddToGroup As Action(Of IList(Of IContextMenuItem), IContextMenuItem)
                ' The lambda is declared before it is assigned so its body can call itself for
                ' nested submenus. Each child it examines is cast to ICommandHolder, so each child
                ' must implement it.
                insertAfterAddToGroup = Sub(menuItems As IList(Of IContextMenuItem), command As IContextMenuItem)
                                            For index As Integer = 0 To menuItems.Count - 1
                                                If menuItems.ElementAt(index).Children IsNot Nothing Then
                                                    ' When some child of a menu runs the send-to-group
                                                    ' command, Remove From Group goes right after that
                                                    ' parent menu at the same level, not inside its
                                                    ' children.
                                                    If menuItems.ElementAt(index).Children.Any(Function(item) CType(item, ICommandHolder).Command Is addToGroupCommand) Then
                                                        menuItems.Insert(index + 1, command)
                                                        Return
                                                    End If
                                                    insertAfterAddToGroup(CType(menuItems.ElementAt(index).Children, IList(Of IContextMenuItem)), command)
                                                End If
                                            Next
                                        End Sub
                ' The new entry uses RemoveNetworkDeviceFromGroupCommand, so permission and
                ' selection checks come from MayRemove and CanRemove.
                insertAfterAddToGroup(returnval, New ContextMenuItem("Remove From Group",
                                                                     RemoveNetworkDeviceFromGroupCommand,
                                                                     Selection,
                                                                     False,
                                                                     IContextMenuItem.SubItemSelectionMode.None))
            End If

            Return returnval
        End Function

        ''' <summary>
        ''' Handles device deletions. It returns early when nothing is loaded yet or the grid is
        ''' empty, because there are no keys to compare against.
        ''' </summary>
        Private Sub HandleIgnoreNetworkDeviceEventMessage(message As IObjectDeletedEventMessage(Of NetworkDevice))
            If Target Is Nothing OrElse Items Is Nothing OrElse TotalItemCount = 0 OrElse _devicesListSource Is Nothing Then
                Return
            End If

            Const deletedItem As String = "0"
            ' An Id of "0" always starts a refresh. Any other Id starts one only if that device is
            ' among the keys the list source currently holds.
            If message.Item.Id = deletedItem OrElse _devicesListSource.CurrentKeys.Contains(message.Item.Id) Then
                _timedRefresh.Start()
            End If
        End Sub
        Private Sub HandleImportEventMessage(message As DataEvents.ImportEventMessage)
            If Target Is Nothing Then Return
            ' Only script and packed-script imports matter here, since scripts feed the Scripts
            ' button and context menus.
            If message.Type = DataEvents.ImportEventMessage.ImportType.Script OrElse message.Type = DataEvents.ImportEventMessage.ImportType.PackedScript Then
                _timedContextAndButtonReload.Start()
            End If
        End Sub

        Private Sub HandleModifyScriptEventMessage(message As ModifyScriptEventMessage)
            If Target Is Nothing Then Return
            ' Reloads menus for any script update, for scripts of unknown type, and for network
            ' device scripts; other script changes are ignored.
            If message.Type = DataEvents.ModifyScriptEventMessage.ActionType.Update OrElse message.IsUnknownScriptType OrElse message.IsNetworkDeviceScript Then
                _timedContextAndButtonReload.Start()
            End If
        End Sub

        Private Sub HandleCachedItemUpdatedEventMessage(message As DataEvents.CachedItemUpdatedEventMessage)
            If Target Is Nothing OrElse message.ItemsUpdated Is Nothing Then Return
            ' Permissions, user classes, custom commands and custom menus all feed the buttons and
            ' menus, so a change to any of these cached items reloads them.
            If message.ItemsUpdated.Contains(DataEvents.CachedItemUpdatedEventMessage.CachedItem.g_Permissions) OrElse message.ItemsUpdated.Contains(DataEvents.CachedItemUpdatedEventMessage.CachedItem.RSUserClasses) OrElse message.ItemsUpdated.Contains(DataEvents.CachedItemUpdatedEventMessage.CachedItem.RSCustomCommands) OrElse message.ItemsUpdated.Contains(DataEvents.CachedItemUpdatedEventMessage.CachedItem.RSCustomMenus) Then
                _timedContextAndButtonReload.Start()
            End If
        End Sub

        ''' <summary>
        ''' Chooses between refreshing and ignoring a device change. A device already shown always
        ''' refreshes. Otherwise the message's client or location is compared with the target.
        ''' </summary>
        Private Sub HandleModifyNetworkDeviceEventMessage(message As DataEvents.ModifyNetworkDeviceEventMessage)
            If Target Is Nothing Then Return

            ' Keys are held as strings, so the device Id is converted before the lookup.
            If Items IsNot Nothing AndAlso
                TotalItemCount > 0 AndAlso
                _devicesListSource IsNot Nothing AndAlso
               _devicesListSource.CurrentKeys.Contains(message.DeviceId.ToString) Then

                _timedRefresh.Start()
            ElseIf Target.Type = ManagedType.Client AndAlso
                Target.Key <> 0 AndAlso
                message.ClientId <> 0 AndAlso
                Target.Key <> message.ClientId Then
                ' Client target with key 5: a message with ClientId 7 is ignored, while ClientId 0
                ' or 5 falls through to the refresh below. A target key of 0 never ignores.
                Return
            ElseIf Target.Type = ManagedType.Location AndAlso
                Target.Key <> 0 AndAlso
                message.LocationId <> 0 AndAlso
                Target.Key <> message.LocationId Then
                ' Same rule for locations: only a nonzero location Id that differs from a nonzero
                ' target key is ignored.
                Return

            Else
                ' Devices not yet shown still refresh when they may belong to the target, since a
                ' new or moved device can join the list.
                _timedRefresh.Start()
            End If
        End Sub

        Private Sub HandlePluginInvalidatedContextMenuEventMessage(message As DataEvents.PluginInvalidatedContextMenuEventMessage)
            ' Plugin menus may have changed, so buttons and menus are reloaded with no further
            ' checks.
            _timedContextAndButtonReload.Start()
        End Sub

        ''' <summary>
        ''' Handles group changes. It acts only when the modified group is the group this grid shows
        ''' and the message carries its device list.
        ''' </summary>
        Private Sub HandleIObjectModifiedEventMessage(message As IObjectModifiedEventMessage(Of Group))
            Dim itemKey As Integer = -1
            If Target IsNot Nothing AndAlso Target.Type = EvvaLin.Interfaces.ManagedType.NetworkDeviceGroup AndAlso
                Integer.TryParse(message.Item.Id, itemKey) AndAlso
                itemKey >= 1 AndAlso
                itemKey = Target.Key AndAlso
                message.Item.NetworkDevices IsNot Nothing Then

                'If the total number of network devices change we need to refresh
                If message.Item.NetworkDevices.Count <> TotalItemCount Then
                    _timedRefresh.Start()
                    ' A different device count means membership changed. For example, 4 devices in
                    ' the message against a total of 3 refreshes and raises Count without checking
                    ' individual Ids.
                    NotifyPropertyChanged("Count")
                    Return
                Else

                    'If check is that, for every network device in the Group model sent, find it in the cached listofkeys
                    'If any of the network devices are not found, it means we need to refresh
                    If IsLoaded AndAlso _devicesListSource IsNot Nothing AndAlso _devicesListSource.CurrentKeys IsNot Nothing Then
                        ' Same count: each device in the message must appear among the current
                        ' keys. If a group of 3 has one device swapped, the new Id is missing and
                        ' a refresh starts.
                        For Each networkDevice In message.Item.NetworkDevices
                            Dim networkDeviceIds = _devicesListSource.CurrentKeys.Select(Function(conversion) Convert.ToInt32(conversion))
                            If networkDeviceIds Is Nothing OrElse networkDeviceIds.Count = 0 OrElse Not networkDeviceIds.Contains(Convert.ToInt32(networkDevice.Id)) Then
                                _timedRefresh.Start()
                                Return
                            End If
                        Next
                    End If
                End If
            End If
        End Sub

        Private Sub HandleIObjectModifiedEventMessage(message As IObjectModifiedEventMessage(Of Client))
            Dim itemKey As Integer = -1
            ' Handles client changes. The Id must parse to 1 or more and the name must be
            ' non-empty. A client target matches its own key or key 0. A location target matches
            ' only if the cached map gives that location's client as this one. Other targets, such
            ' as groups, refresh on any valid client change.
            If Target IsNot Nothing AndAlso
                Integer.TryParse(message.Item.Id, itemKey) AndAlso
                itemKey >= 1 AndAlso
                Not String.IsNullOrEmpty(message.Item.Name) AndAlso
                (Target.Type <> ManagedType.Client OrElse Target.Key = itemKey OrElse Target.Key = 0) AndAlso
                (Target.Type <> ManagedType.Location OrElse (modMain.objCache.LocationClientID.ContainsKey(Target.Key) AndAlso modMain.objCache.LocationClientID(Target.Key) = itemKey)) Then

                _timedRefresh.Start()
            End If
        End Sub

        Private Sub HandleIObjectModifiedEventMessage(message As IObjectModifiedEventMessage(Of Location))
            ' Handles location changes. The location needs an Id of 1 or more and either a name or
            ' a client. A location target refreshes for its own key or key 0; any other target
            ' refreshes for every such change.
            If Target IsNot Nothing AndAlso
                message.Item.Id >= 1 AndAlso
                (Not String.IsNullOrEmpty(message.Item.Name) OrElse message.Item.Client IsNot Nothing) AndAlso
                (Target.Type <> ManagedType.Location OrElse Target.Key = message.Item.Id OrElse Target.Key = 0) Then

                _timedRefresh.Start()
            End If
        End Sub

        ''' <summary>
        ''' A device was added to a group: refresh only when the group Id parses to 1 or more and
        ''' equals the group this grid shows.
        ''' </summary>
        Private Sub HandleIObjectCreatedEventMessage(message As IObjectCreatedEventMessage(Of GroupNetworkDevice))
            Dim groupId As Integer = -1
            If Target IsNot Nothing AndAlso
                Target.Type = EvvaLin.Interfaces.ManagedType.NetworkDeviceGroup AndAlso
                Integer.TryParse(message.Item.GroupId, groupId) AndAlso
                groupId >= 1 AndAlso
                groupId = Target.Key Then
                _timedRefresh.Start()
            End If
        End Sub

        ''' <summary>
        ''' After rows arrive, makes the first row of the list the selection. It leaves the
        ''' selection alone when it already holds exactly that row or holds several rows.
        ''' </summary>
        Private Sub HandleGridItemsAddedEventMessage(message As GridItemsAddedEventMessage(Of NetworkDeviceModel))
            ' Returns when hidden, while the selection is already being rewritten, before any keys
            ' exist, or when the single selected row is already the first row of the list.
            If Not IsVisible OrElse _itemsUpdating OrElse _devicesListSource Is Nothing OrElse _devicesListSource.CurrentKeys Is Nothing OrElse _devicesListSource.CurrentKeys.Count < 1 OrElse Selection Is Nothing OrElse (Selection.Count = 1 AndAlso TypeOf _devicesListSource(0) Is NetworkDeviceModel AndAlso CType(_devicesListSource(0), NetworkDeviceModel).Id = Selection(0).Id) Then
                Return
            End If

            'If the selected item is no longer selected, select the first item
            If Selection.Count = 0 Then
                ' An empty selection simply gets the first row.
                Selection.Add(CType(_devicesListSource(0), NetworkDeviceModel), False)
            Else
                ' The flag spans the Clear and Add, since changing the selection may trigger this
                ' handler again.
                _itemsUpdating = True
                'If we don't have a network device selected and there is a network device in the list save to automatically select it...
                'don't change the existing selection if the current selection is a network device
                If Selection.Count = 1 AndAlso Selection(0).Id <> CType(_devicesListSource(0), NetworkDeviceModel).Id Then
                    ' Selection 8 with device 3 first in the list: the selection is cleared and
                    ' device 3 is selected. With two or more rows selected nothing changes.
                    Selection.Clear()
                    Selection.Add(CType(_devicesListSource(0), NetworkDeviceModel), False)
                End If
                _itemsUpdating = False
            End If
        End Sub

        Private Sub ReloadButtonsAndContextMenus()
            ' The rebuild is handed to the UI dispatcher because the timed action may call it from
            ' elsewhere. It is skipped until the grid is loaded, and the cached lists stay as they
            ' are.
            Windows.Application.Current.Dispatcher.BeginInvoke(Sub()
                                                                   If IsLoaded Then
                                                                       _rowMenuItems = GetContextMenuItems()
                                                                       _headerItems = GetHeaderButtons()

                                                                       ' Both properties return their cached fields, so
                                                                       ' these notifications are what make the bindings
                                                                       ' pick up the rebuilt lists.
                                                                       NotifyPropertyChanged("HeaderItems")
                                                                       NotifyPropertyChanged("RowMenuItems")
                                                                   End If

                                                               End Sub)

        End Sub

        Private Sub Refresh()
            ' QueueRefresh in the base class is run through the UI dispatcher, matching
            ' ReloadButtonsAndContextMenus.
            Windows.Application.Current.Dispatcher.BeginInvoke(Sub()
                                                                   QueueRefresh()
                                                               End Sub)
        End Sub

        Private Function IsAtLeastOneItemSelected(param As Object) As Boolean
            Return Selection IsNot Nothing AndAlso Selection.Count > 0
        End Function

        Private Function IsOneItemSelected(param As Object) As Boolean
            ' Used as CanExecute for View Monitors, which opens the form for just the first
            ' selected row.
            Return Selection IsNot Nothing AndAlso Selection.Count = 1
        End Function

        Private Function DoNothing(param As Object) As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Base disposal runs first. Messenger registrations are dropped only on explicit disposal,
        ''' using the same singleton the handlers were registered with.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            MyBase.Dispose(disposing)
            If (disposing) Then
                MessagingService.MessagingService.Instance.Deregister(Me)
            End If

        End Sub

        ''' <summary>
        ''' Picks the count query for the current Target. Key 0 means all devices, except for
        ''' groups, where key 0 counts as 0.
        ''' </summary>
        Public Overrides Async Function GetCount() As Task(Of Integer)
            If Target.Key = 0 Then
                If Target.Type = EvvaLin.Interfaces.ManagedType.NetworkDeviceGroup Then
                    Return Await Task.FromResult(0)
                End If
                Return Await _dal.GetAllNetworkDevicesCountAsync()
            End If

            ' Client and location counts go straight to their dal queries. Any target type not
            ' handled below also counts as 0.
            If Target.Type = ManagedType.Client Then
                Return Await _dal.GetAllNetworkDevicesForClientCountAsync(Target.Key)
            ElseIf Target.Type = ManagedType.Location Then
                Return Await _dal.GetAllNetworkDevicesForLocationCountAsync(Target.Key)
            ElseIf Target.Type = EvvaLin.Interfaces.ManagedType.NetworkDeviceGroup Then
                ' A group is counted only for super admins, or when the user's access groups are
                ' set and include this group Id; otherwise the count is 0 without a query.
                If Not (MireVia.modMain.g_Permissions.SystemAccess(UserPermissions.SuperAdmin) OrElse
                    (Not String.IsNullOrWhiteSpace(MireVia.modMain.g_Permissions.AccessGroups) AndAlso
                     MireVia.modMain.g_Permissions.AccessGroupIDList.Contains(Target.Key))) Then
                    Return Await Task.FromResult(0)
                End If
                Return Await _dal.GetAllNetworkDevicesForGroupCountAsync(Target.Key)
            End If

            Return Await Task.FromResult(0)
        End Function

        Private Async Sub RemoveNetworkDeviceFromGroupAction(param As Object)
            ' Builds a comma-separated list like "Router (12),Switch (15)" for the confirmation
            ' text.
            Dim devices As String = String.Join(",", Selection.Select(Function(device) String.Format("{0} ({1})", device.Name, device.Id)))
            ' Nothing is removed unless the user confirms with the REMOVE action.
            If WindowService.ActionableResult(String.Format("Are you sure you want to remove the following devices from this group? {0}{0}{1}", Environment.NewLine, devices), "Confirm Removal", "REMOVE") Then
                Dim failedDevices As New List(Of NetworkDevice)
                ' Devices are removed one at a time, awaiting each call; a False result records
                ' the device for the summary instead of stopping the loop.
                For Each device As NetworkDevice In Selection
                    If Not Await _dal.DeleteGroupNetworkDeviceAsync(Target.Key.ToString, device.Id) Then
                        failedDevices.Add(device)
                    End If
                Next

                ' Only the failed devices are listed, in the same name-and-Id format as the
                ' confirmation.
                If failedDevices.Any Then
                    devices = String.Join(",", failedDevices.Select(Function(device) String.Format("{0} ({1})", device.Name, device.Id)))
                    WindowService.ShowDialog(String.Format("Unable to remove the following devices from this group: {0}{0}{1}", Environment.NewLine, devices), "Could Not Remove Items", IxbeDor.Services.WindowService.Enums.DialogButtons.Ok)
                End If

                ' The grid is rebuilt after any confirmed removal, whether or not some removals
                ' failed.
                RefreshAction(Nothing)
            End If
        End Sub

        ''' <summary>
        ''' Async Sub, so exceptions are caught here rather than lost. The filtered count is set
        ''' before the total is awaited. IsLoading is cleared in Finally even when the count fails,
        ''' unless a later refresh has replaced the source meanwhile.
        ''' </summary>
        Private Async Sub ListSource_RelevantKeysObtained(value As Integer)
            Dim source As DAL.InfiniteScrolling.NetworkDevicesListSource = _devicesListSource
            Try
                ' The value comes from the list source's RelevantKeysObtained event, wired up in
                ' RefreshAction.
                FilteredItemCount = value
                TotalItemCount = Await _devicesListSource.GetTotalCountAsync()
                NotifyPropertyChanged("Items")
            Catch ex As Exception
                MireVia.modMain.g_Logger.LogEvent("An error occured trying to get the network devices count from REST. Message: " & ex.Message, Diagnostics.EventLogEntryType.Error, 1, False)
            Finally
                If source Is _devicesListSource Then IsLoading = False
            End Try
        End Sub

    End Class
End Namespace
