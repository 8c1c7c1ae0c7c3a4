Imports System.Threading.Tasks
Imports System.Windows.Input
Imports DevExpress.Mvvm.Native
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models
Imports IxbeDor
Imports MireVia.Commands
Imports MireVia.ControlCenter.DAL
Imports MireVia.ControlCenter.DAL.Interfaces
Imports MireVia.ControlCenter.DAL.InfiniteScrolling
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Events.UIEvents.ControlCenter
Imports MireVia.MessagingService.Interfaces
Imports IxbeDor.Classes
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.WindowService.Interfaces
Imports IxbeDor.Controls.ComboButton.Classes
Imports IxbeDor.Controls.ComboButton.Interfaces
Imports IxbeDor.Controls.GridControl.Classes
Imports IxbeDor.Controls.GridControl.Enums
Imports IxbeDor.Integrations.Interfaces
Imports EvvaLin.Interfaces

Namespace ControlCenter.ViewModels.Dataviews
''' <summary>
''' Class RetiredAssetsGridControlViewModel.
''' </summary>
Public Class RetiredAssetsGridControlViewModel
    Inherits BaseVolatileGridControlViewModel(Of RetiredAssetsModel)

    ''' <summary>
    ''' The _dal
    ''' </summary>
    Private ReadOnly _dal As IControlCenterDAL

    ''' <summary>
    ''' The _window service
    ''' </summary>
    Private ReadOnly _windowService As IWindowService

    ''' <summary>
    ''' The _items updating
    ''' </summary>
    Private _itemsUpdating As Boolean = False

    ''' <summary>
    ''' The _timed context and button reload
    ''' </summary>
    Private ReadOnly _timedContextAndButtonReload As TimedAction

    ''' <summary>
    ''' The _timed refresh
    ''' </summary>
    Private ReadOnly _timedRefresh As TimedAction

    ''' <summary>
    ''' The _localization service
    ''' </summary>
    Private ReadOnly _localizationService As ILocalizationService = Localization.LocalizationService.Instance

    ''' <summary>
    ''' The _messaging service
    ''' </summary>
    Private ReadOnly _messagingService As IMessagingService = MessagingService.MessagingService.Instance

    ''' <summary>
    ''' The _columns
    ''' </summary>
    Private _columns As IEnumerable(Of GridColumn)

    ''' <summary>
    ''' The _header items
    ''' </summary>
    Private _headerItems As BindableCollection(Of IComboButtonViewModel)

    ''' <summary>
    ''' The _row menu items
    ''' </summary>
    Private Property _rowMenuItems As List(Of IxbeDor.Interfaces.IContextMenuItem)

    ''' <summary>
    ''' The _row double click command
    ''' </summary>
    Private ReadOnly _rowDoubleClickCommand As IPermissionCommand = New RelayCommand(AddressOf RowDoubleClickAction, Nothing, Nothing, False, Nothing)

    ''' <summary>
    ''' The _key bindings
    ''' </summary>
    Private _keyBindings As IEnumerable(Of KeyBinding)

    ''' <summary>
    ''' The _async list source
    ''' </summary>
    Private _asyncListSource As EvvaLinListSource(Of RetiredAssetsModel)

    ''' <summary>
    ''' The _retired assets list source
    ''' </summary>
    Private _retiredAssetsListSource As RetiredAssetsListSource

    ''' <summary>
    ''' The _refresh command
    ''' </summary>
    Private ReadOnly _refreshCommand As ICommand = New RelayCommand(AddressOf RefreshAction, Nothing, Nothing, False, Nothing)

    ''' <summary>
    ''' The _delete retired asset
    ''' </summary>
    Private ReadOnly _deleteRetiredAsset As IPermissionCommand = New RelayCommand(AddressOf DeleteRetiredAssetsAction, AddressOf IsAtLeastOneItemSelected, AddressOf MayDeleteRetiredAsset, False, Nothing)

    ''' <summary>
    ''' The _restore retired asset
    ''' </summary>
    Private ReadOnly _restoreRetiredAsset As IPermissionCommand = New RelayCommand(AddressOf RestoreRetiredAssetsAction, AddressOf IsAtLeastOneItemSelected, AddressOf MayRestoreRetiredAsset, False, Nothing)

    ''' <summary>
    ''' Initializes a new instance of the <see cref="RetiredAssetsGridControlViewModel"/> class.
    ''' </summary>
    ''' <param name="dal">The dal.</param>
    ''' <param name="windowService">The window service.</param>
    Public Sub New(dal As IControlCenterDAL, windowService As IWindowService)
        MyBase.New(Constants.RetiredAssetGridControlGuid, Nothing, ColumnMenuItem.HideMenu, True, True, True)

        _dal = dal
        _windowService = windowService

        'Message registration
        MessageService.Register(Of RetireAssetEventMessage)(Me, Nothing, AddressOf HandleRetiredAssetEventMessage)
        MessageService.Register(Of CachedItemUpdatedEventMessage)(Me, Nothing, AddressOf HandleCachedItemUpdatedEventMessage)
        MessageService.Register(Of PluginInvalidatedContextMenuEventMessage)(Me, Nothing, AddressOf HandlePluginInvalidatedContextMenuEventMessage)
        MessageService.Register(Of IObjectModifiedEventMessage(Of Client))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)
        MessageService.Register(Of IObjectModifiedEventMessage(Of Location))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)
        MessageService.Register(Of GridItemsAddedEventMessage(Of RetiredAssetsModel))(Me, Nothing, AddressOf HandleGridItemsAddedEventMessage)

        ' Message handlers only start these timed actions and never reload or refresh directly, so
        ' all such work goes through them.
        _timedContextAndButtonReload = New TimedAction(1000, AddressOf ReloadButtonsAndContextMenus)
        _timedRefresh = New TimedAction(500, AddressOf Refresh)

        ' The dispatched body rebuilds only when IsLoaded is True, and RefreshAction is what sets
        ' it. Until then the lazy getters build the lists on first read.
        ReloadButtonsAndContextMenus()
    End Sub

    Private ReadOnly Property LocalizationService As ILocalizationService
        Get
            Return _localizationService
        End Get
    End Property

    ''' <summary>
    ''' Gets the empty result display message.
    ''' </summary>
    ''' <value>The empty result display message.</value>
    Public Overrides ReadOnly Property EmptyResultDisplayMessage As String
        Get
            Return "There are currently no retired assets to display"
        End Get
    End Property

    ''' <summary>
    ''' Gets a value indicating whether [show empty result image].
    ''' </summary>
    ''' <value><c>true</c> if [show empty result image]; otherwise, <c>false</c>.</value>
    Public Overrides ReadOnly Property ShowEmptyResultImage As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Gets the message service.
    ''' </summary>
    ''' <value>The message service.</value>
    Private ReadOnly Property MessageService As IMessagingService
        Get
            Return _messagingService
        End Get
    End Property

    ''' <summary>
    ''' Gets the columns.
    ''' </summary>
    ''' <value>The columns.</value>
    Public Overrides ReadOnly Property Columns As IEnumerable(Of GridColumn)
        Get
            If _columns Is Nothing Then
                _columns = New GridColumn() {
                    New GridColumn() With {.Header = "Name", .PropertyName = "Name", .IsDefault = True, .Order = 0},
                    New GridColumn() With {.Header = "Client", .PropertyName = "Client.Name", .IsDefault = True, .Order = 1},
                    New GridColumn() With {.Header = "Location", .PropertyName = "Location.Name", .IsDefault = True, .Order = 2},
                    New GridColumn() With {.Header = "OS", .PropertyName = "OperatingSystemName", .IsDefault = True, .Order = 3},
                    New GridColumn() With {.Header = "Retired Date", .PropertyName = "RetiredDate", .IsDefault = True, .Order = 4},
                    New GridColumn() With {.Header = "Comment", .PropertyName = "RetireComment", .IsDefault = True, .Order = 5},
                    New GridColumn() With {.Header = "Version", .PropertyName = "OperatingSystemVersion", .IsDefault = False},
                    New GridColumn() With {.Header = "Asset Date", .PropertyName = "AssetDate", .IsDefault = False},
                    New GridColumn() With {.Header = "Asset Tag", .PropertyName = "AssetTag", .IsDefault = False}
                }
            End If

            Return _columns
        End Get
    End Property

    ''' <summary>
    ''' Gets the header items.
    ''' </summary>
    ''' <value>The header items.</value>
    Public Overrides ReadOnly Property HeaderItems As IBindableCollection(Of IComboButtonViewModel)
        Get
            If _headerItems Is Nothing Then
                _headerItems = GetHeaderButtons()
            End If

            Return _headerItems
        End Get
    End Property

    ''' <summary>
    ''' Gets the row menu items.
    ''' </summary>
    ''' <value>The row menu items.</value>
    Public Overrides ReadOnly Property RowMenuItems As IEnumerable(Of IxbeDor.Interfaces.IContextMenuItem)
        Get
            If _rowMenuItems Is Nothing Then
                _rowMenuItems = GetContextMenuItems()
            End If

            Return _rowMenuItems
        End Get
    End Property

    ''' <summary>
    ''' Gets the row double click command.
    ''' </summary>
    ''' <value>The row double click command.</value>
    Public Overrides ReadOnly Property RowDoubleClickCommand As IPermissionCommand
        Get
            Return _rowDoubleClickCommand
        End Get
    End Property

    ''' <summary>
    ''' Rows the double click action.
    ''' </summary>
    ''' <param name="param">The param.</param>
    Private Sub RowDoubleClickAction(param As Object)
        If Selection.Count = 1 Then
            Dim command As ICommand = CommandHelpers.GetCommand(Constants.RetiredAssetsOpenCommandGuid, Nothing)

            If command IsNot Nothing Then
                ' The open command receives the Id converted to Int32, not the model. It runs only
                ' for a single selection.
                command.Execute(Convert.ToInt32(Selection(0).Id))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gets the key bindings.
    ''' </summary>
    ''' <value>The key bindings.</value>
    Public Overrides ReadOnly Property KeyBindings As IEnumerable(Of KeyBinding)
        Get
            If _keyBindings Is Nothing Then
                _keyBindings = New KeyBinding() {
                    New KeyBinding(DeleteRetiredAssetCommand, Key.Delete, ModifierKeys.None) With {.CommandParameter = Selection}
                }
            End If

            Return _keyBindings
        End Get
    End Property

    ''' <summary>
    ''' Gets the items.
    ''' </summary>
    ''' <value>The items.</value>
    Public Overrides ReadOnly Property Items As IBindableCollection(Of RetiredAssetsModel)
        Get
            ' Nothing until RefreshAction first runs.
            Return _asyncListSource
        End Get
    End Property


    ''' <summary>
    ''' Gets the refresh command.
    ''' </summary>
    ''' <value>The refresh command.</value>
    Public Overrides ReadOnly Property RefreshCommand As ICommand
        Get
            Return _refreshCommand
        End Get
    End Property

    ''' <summary>
    ''' Refreshes the action.
    ''' </summary>
    ''' <param name="param">The param.</param>
    Private Sub RefreshAction(param As Object)
        ' IsLoaded lets ReloadButtonsAndContextMenus rebuild from now on. IsLoading stays True
        ' until the Finally in ListSource_RelevantKeysObtained clears it.
        IsLoaded = True
        IsLoading = True

        ' The old source is detached first, because ListSource_RelevantKeysObtained reads the
        ' current _retiredAssetsListSource. A late event from a replaced source would otherwise
        ' set counts from the new one.
        If _retiredAssetsListSource IsNot Nothing Then
            RemoveHandler _retiredAssetsListSource.RelevantKeysObtained, AddressOf ListSource_RelevantKeysObtained
        End If

        ' Works only when the injected DAL is a ControlCenterREST; any other IControlCenterDAL
        ' throws InvalidCastException here.
        _retiredAssetsListSource = New RetiredAssetsListSource(DirectCast(_dal, ControlCenterREST).RetiredAssetsRepo)
        AddHandler _retiredAssetsListSource.RelevantKeysObtained, AddressOf ListSource_RelevantKeysObtained

        ' Without a target, TargetId and TargetType keep whatever defaults the new source has.
        If Target IsNot Nothing Then
            _retiredAssetsListSource.TargetId = Target.Key
            _retiredAssetsListSource.TargetType = Target.Type
        End If

        ' The previous list source is cleaned up before it is replaced.
        If _asyncListSource IsNot Nothing Then
            _asyncListSource.Cleanup()
        End If

        _asyncListSource = New EvvaLinListSource(Of RetiredAssetsModel)(_retiredAssetsListSource)

        ' Items returns the field directly, so bindings see the new instance only through this
        ' notification.
        NotifyPropertyChanged("Items")
    End Sub

    ''' <summary>
    ''' Gets the context menu items.
    ''' </summary>
    ''' <returns>List(Of IContextMenuItem).</returns>
    Private Function GetContextMenuItems() As List(Of IxbeDor.Interfaces.IContextMenuItem)
        Return New List(Of IxbeDor.Interfaces.IContextMenuItem) From {
            New ContextMenuItem(LocalizationService.GetString("Global", "Delete", True), DeleteRetiredAssetCommand, Nothing, False, Nothing),
            New ContextMenuItem(LocalizationService.GetString("Global", "Restore", True), RestoreRetiredAssetCommand, Nothing, False, Nothing)
        }
    End Function

    ''' <summary>
    ''' Gets the header buttons.
    ''' </summary>
    ''' <returns>BindableCollection(Of IComboButtonViewModel).</returns>
    Private Function GetHeaderButtons() As BindableCollection(Of IComboButtonViewModel)
        Dim headerButtons As New BindableCollection(Of IComboButtonViewModel)
        headerButtons.Add(New ComboButtonViewModel(DeleteRetiredAssetCommand, LocalizationService.GetString("Global", "Delete", True), Guid.Empty, 19), False)
        headerButtons.Add(New ComboButtonViewModel(RestoreRetiredAssetCommand, LocalizationService.GetString("Global", "Restore", True), Guid.Empty, 53), False)

        ' Plugin buttons are appended after Delete and Restore, limited to this grid's Guid and
        ' sorted by Header.
        For Each headerItem In objPlugin.GridControlHeaderItems.Cast(Of IGridControlHeaderItem).Where(Function(i) i.GridControlGuid = Guid).OrderBy(Function(i) i.Header)
            'Add the plugin item to the header buttons.
            headerButtons.Add(headerItem, False)
        Next

        Return headerButtons
    End Function

    ''' <summary>
    ''' Gets the delete retired asset command.
    ''' </summary>
    ''' <value>The delete retired asset command.</value>
    Public ReadOnly Property DeleteRetiredAssetCommand As IPermissionCommand
        Get
            Return _deleteRetiredAsset
        End Get
    End Property

    ''' <summary>
    ''' Mays the delete retired asset.
    ''' </summary>
    ''' <param name="param">The param.</param>
    ''' <returns>Boolean.</returns>
    Private Function MayDeleteRetiredAsset(param As Object) As Boolean
        ' Delete and restore are gated by separate permissions, so a user may hold one without the
        ' other.
        Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.RetiredAssets_Manage)
    End Function

    ''' <summary>
    ''' Deletes the retired assets action.
    ''' </summary>
    ''' <param name="param">The param.</param>
    Private Sub DeleteRetiredAssetsAction(param As Object)
        ' The command is looked up on every call; if none is registered under this Guid, the
        ' delete does nothing.
        Dim command As ICommand = CommandHelpers.GetCommand(Constants.RetiredAssetsDeleteCommandGuid, Nothing)

        If command IsNot Nothing Then
            command.Execute(Selection)
        End If
    End Sub

    ''' <summary>
    ''' Gets the restore retired asset command.
    ''' </summary>
    ''' <value>The restore retired asset command.</value>
    Public ReadOnly Property RestoreRetiredAssetCommand As IPermissionCommand
        Get
            Return _restoreRetiredAsset
        End Get
    End Property

    ''' <summary>
    ''' Mays the restore retired asset.
    ''' </summary>
    ''' <param name="param">The param.</param>
    ''' <returns>Boolean.</returns>
    Private Function MayRestoreRetiredAsset(param As Object) As Boolean
        Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.RetiredAssets_Restore)
    End Function

    ''' <summary>
    ''' Restores the retired assets action.
    ''' </summary>
    ''' <param name="param">The param.</param>
    Private Sub RestoreRetiredAssetsAction(param As Object)
        ' If no restore command is registered under this Guid, the restore does nothing.
        Dim command As ICommand = CommandHelpers.GetCommand(Constants.RetiredAssetsRestoreCommandGuid, Nothing)

        If command IsNot Nothing Then
            command.Execute(Selection)
        End If
    End Sub

    ''' <summary>
    ''' Handles the retired asset event message.
    ''' </summary>
    ''' <param name="message">The message.</param>
    Private Sub HandleRetiredAssetEventMessage(message As RetireAssetEventMessage)
        ' Without a target every message is ignored, including explicit refresh requests.
        If Target Is Nothing Then
            Return
        End If

        ' An explicit refresh request always refreshes, whatever rows are loaded.
        If message.Action = RetireAssetEventMessage.ActionType.Refresh Then
            _timedRefresh.Start()
        ElseIf Items Is Nothing OrElse _retiredAssetsListSource Is Nothing OrElse _retiredAssetsListSource.CurrentKeys.Count = 0 Then
            Return
        ElseIf message.Type = RetireAssetEventMessage.AssetType.Asset AndAlso (message.Id < 1 OrElse _retiredAssetsListSource.CurrentKeys.Contains(message.Id.ToString())) Then
            _timedRefresh.Start()
        End If
    End Sub

    ''' <summary>
    ''' Handles a cached item updated event message.
    ''' </summary>
    ''' <param name="message">The message.</param>
    Private Sub HandleCachedItemUpdatedEventMessage(message As CachedItemUpdatedEventMessage)
        ' Only changes to permissions, user classes, custom commands or custom menus rebuild the
        ' buttons and menus. A Nothing ItemsUpdated is ignored.
        If message.ItemsUpdated IsNot Nothing AndAlso
            (message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.g_Permissions) OrElse message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.RSUserClasses) OrElse
             message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.RSCustomCommands) OrElse message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.RSCustomMenus)) Then
            _timedContextAndButtonReload.Start()
        End If
    End Sub

    ''' <summary>
    ''' Handles the plugin invalidated context menu event message.
    ''' </summary>
    ''' <param name="message">The message.</param>
    Private Sub HandlePluginInvalidatedContextMenuEventMessage(message As PluginInvalidatedContextMenuEventMessage)
        _timedContextAndButtonReload.Start()
    End Sub

    ''' <summary>
    ''' Handles the IObjectModifiedEventMessage event.
    ''' </summary>
    ''' <param name="message">The message.</param>
    Private Sub HandleIObjectModifiedEventMessage(message As IObjectModifiedEventMessage(Of Client))
        Dim ClientID = -1

        ' Needs a numeric client Id of 1 or more and a non-empty name. A client target matches its
        ' own Id or key 0 (all clients). A location target needs its client in
        ' objCache.LocationClientID; a location missing from that map never refreshes. Any other
        ' target type refreshes for every client change.
        If Target IsNot Nothing AndAlso Integer.TryParse(message.Item.Id, ClientID) AndAlso ClientID >= 1 AndAlso Not String.IsNullOrEmpty(message.Item.Name) AndAlso
            (Not (Target.Type = ManagedType.EvvaLin_Client) OrElse Target.Key = ClientID OrElse Target.Key = 0) AndAlso
            (Not (Target.Type = ManagedType.EvvaLin_Location) OrElse (objCache.LocationClientID.ContainsKey(Target.Key) AndAlso objCache.LocationClientID(Target.Key) = ClientID)) Then
            _timedRefresh.Start()
        End If
    End Sub

    ''' <summary>
    ''' Handles the IObjectModifiedEventMessage event.
    ''' </summary>
    ''' <param name="message">The message.</param>
    Private Sub HandleIObjectModifiedEventMessage(message As IObjectModifiedEventMessage(Of Location))
        ' Needs an Id of 1 or more and either a name or a client. A location target matches its
        ' own Id or key 0; every other target type refreshes on any location change.
        If Target IsNot Nothing AndAlso message.Item.Id >= 1 AndAlso (Not String.IsNullOrEmpty(message.Item.Name) OrElse message.Item.Client IsNot Nothing) AndAlso
            (Not (Target.Type = ManagedType.EvvaLin_Location) OrElse Target.Key = message.Item.Id OrElse Target.Key = 0) Then
            _timedRefresh.Start()
        End If
    End Sub

    ''' <summary>
    ''' Handles the GridItemsAdded event.
    ''' </summary>
    ''' <param name="message">The message.</param>
    Private Sub HandleGridItemsAddedEventMessage(message As GridItemsAddedEventMessage(Of RetiredAssetsModel))
        If IsVisible AndAlso Not _itemsUpdating Then
            If _retiredAssetsListSource IsNot Nothing AndAlso _retiredAssetsListSource.CurrentKeys IsNot Nothing AndAlso _retiredAssetsListSource.CurrentKeys.Count >= 1 AndAlso Selection IsNot Nothing Then
                ' Keeps the first row selected when rows arrive: an empty selection gets item 0,
                ' and a single selection of another row is swapped for item 0. A selection of two
                ' or more rows falls through the inner check and is left as it is.
                If Selection.Count <> 1 OrElse Not TypeOf _retiredAssetsListSource.Item(0) Is RetiredAssetsModel OrElse DirectCast(_retiredAssetsListSource.Item(0), RetiredAssetsModel).Id <> Selection(0).Id Then
                    If Selection.Count = 0 Then
                        Selection.Add(DirectCast(_retiredAssetsListSource.Item(0), RetiredAssetsModel), False)
                    Else
                        ' _itemsUpdating is True while the selection is cleared and refilled, so a
                        ' nested call made during that change returns at the visibility check
                        ' without acting.
                        _itemsUpdating = True

                        If Selection.Count = 1 AndAlso Selection(0).Id <> DirectCast(_retiredAssetsListSource.Item(0), RetiredAssetsModel).Id Then
                            Selection.Clear()
                            Selection.Add(DirectCast(_retiredAssetsListSource.Item(0), RetiredAssetsModel), False)
                        End If

                        _itemsUpdating = False
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Refreshes this instance.
    ''' </summary>
    Private Sub Refresh()
        ' Queued with BeginInvoke on the application dispatcher, so QueueRefresh runs there later,
        ' not before Refresh returns. Application.Current must exist.
        System.Windows.Application.Current.Dispatcher.BeginInvoke(Sub() QueueRefresh())
    End Sub

    ''' <summary>
    ''' Reloads the buttons and the context menus.
    ''' </summary>
    Private Sub ReloadButtonsAndContextMenus()
        System.Windows.Application.Current.Dispatcher.BeginInvoke(Sub()
                                                                      ' Skipped until RefreshAction has run; the lazy
                                                                      ' getters cover the first read.
                                                                      If IsLoaded Then
                                                                          ' Both fields are replaced before notifying, because
                                                                          ' the getters rebuild only when the field is
                                                                          ' Nothing.
                                                                          _rowMenuItems = GetContextMenuItems()
                                                                          _headerItems = GetHeaderButtons()

                                                                          NotifyPropertyChanged("HeaderItems")
                                                                          NotifyPropertyChanged("RowMenuItems")
                                                                      End If
                                                                  End Sub)
    End Sub

    ''' <summary>
    ''' Determines whether [is at least one item selected] [the specified parameter].
    ''' </summary>
    ''' <param name="param">The parameter.</param>
    ''' <returns><c>true</c> if [is at least one item selected] [the specified parameter]; otherwise, <c>false</c>.</returns>
    Private Function IsAtLeastOneItemSelected(param As Object) As Boolean
        ' CanExecute for delete and restore; the parameter is ignored and only the current
        ' Selection counts.
        Return Selection.Count > 0
    End Function

    ''' <summary>
    ''' Determines whether exactly one item is selected.
    ''' </summary>
    ''' <param name="param">The parameter.</param>
    ''' <returns><c>true</c> if exactly one item is selected; otherwise, <c>false</c>.</returns>
    Private Function IsOneItemSelected(param As Object) As Boolean
        Return Selection.Count = 1
    End Function

    ''' <summary>
    ''' Gets the count.
    ''' </summary>
    ''' <returns>Task(Of System.Int32).</returns>
    Public Overrides Async Function GetCount() As Task(Of Integer)
        ' Target must be set; a Nothing target throws here. For a client target, key 0 means all
        ' clients.
        If Target.Type = ManagedType.EvvaLin_Client AndAlso Target.Key = 0 Then
            Return Await _dal.GetAllRetiredAssetsCountAsync
        ElseIf Target.Type = ManagedType.EvvaLin_Client Then
            Return Await _dal.GetRetiredAssetsForClientCountAsync(Target.Key)
        ElseIf Target.Type = ManagedType.EvvaLin_Location Then
            Return Await _dal.GetRetiredAssetsForLocationCountAsync(Target.Key)
        End If

        ' Return Nothing in an Integer function yields 0, so target types other than client and
        ' location report a count of 0.
        Return Nothing
    End Function

    ''' <summary>
    ''' Listens for the list source to return the total count.
    ''' </summary>
    ''' <param name="value">The filtered count.</param>
    Private Async Sub ListSource_RelevantKeysObtained(value As Integer)
        Dim source As RetiredAssetsListSource = _retiredAssetsListSource
        Try
            ' The filtered count is set before the await, so it shows even if fetching the total
            ' fails.
            Me.FilteredItemCount = value
            TotalItemCount = Await _retiredAssetsListSource.GetTotalCountAsync
            NotifyPropertyChanged("Items")
        Catch ex As Exception
            g_Logger.LogEvent("An error occured trying to get the retired assets count from REST. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
        Finally
            ' Runs on success and failure alike, ending the loading state begun in RefreshAction,
            ' unless a later RefreshAction has replaced the source meanwhile.
            If source Is _retiredAssetsListSource Then IsLoading = False
        End Try
    End Sub
End Class
End Namespace
