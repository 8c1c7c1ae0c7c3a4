' Shows system contacts in a lazily loaded grid, with commands to add, open and delete a contact.
' RefreshAction builds a new SystemContactsListSource and wraps it in an EvvaLinListSource that
' the grid binds through Items. The key source then raises RelevantKeysObtained, whose handler
' fills the item counts and clears IsLoading. Contact and grid messages from the messaging service
' compare the message id with the keys currently shown and, when relevant, start a TimedAction.
' That action dispatches RefreshCommand back onto the UI thread. Header buttons and key bindings
' depend on user permissions, and cache-update messages rebuild the buttons.
Imports System.Threading.Tasks
Imports System.Windows.Input
Imports EvvaLin
Imports EvvaLin.Controls.GridControl
Imports EvvaLin.Data
Imports EvvaLin.Extensions
Imports EvvaLin.Interfaces
Imports EvvaLin.Models
Imports EvvaLinCommon.Classes
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor.Classes
Imports IxbeDor.Controls.ComboButton.Classes
Imports IxbeDor.Controls.ComboButton.Interfaces
Imports IxbeDor.Controls.GridControl.Classes
Imports IxbeDor.Interfaces
Imports EvvaLin.Repositories
Imports IxbeDor.Enums
Imports IxbeDor.Interfaces.GridControl
Imports IxbeDor.Services.ViewFinder.Classes
Imports MireVia.ControlCenter.DAL
Imports MireVia.ControlCenter.DAL.InfiniteScrolling
Imports MireVia.ControlCenter.ViewModels
Imports MireVia.ControlCenter.Views.GridControls
Imports MireVia.ControlCenter.Views.GridControls.Details
Imports MireVia.Commands
Imports MireVia.ControlCenter.Services
Imports MireVia.ControlCenter.ViewModels.Dataviews
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Events.UIEvents.ControlCenter
Imports MireVia.MessagingService.Interfaces
Imports StructureMap
Imports System.Threading.Tasks.Parallel
Imports IxbeDor.Extensions
Imports MireVia.Configuration.Container
Imports EvvaLin.Models.Base

Namespace ControlCenter.ViewModels.Dataviews
    ''' <summary>
    ''' Grid view model for SystemContactModel rows. It owns the current key source and list source
    ''' and replaces both on each refresh instead of mutating them.
    ''' </summary>
    Public Class SystemContactGridControlViewModel : Inherits BaseGridControlViewModel(Of SystemContactModel)

        Private _dal As IControlCenterDAL
        Private _windowOpener As IOpenWindow
        ''' <summary>
        ''' Set only while HandleGridItemsAddedEventMessage rewrites the selection, so that handler
        ''' returns at once if it is re-entered during that rewrite.
        ''' </summary>
        Private _itemsUpdating As Boolean = False
        ''' <summary>
        ''' Shared by every message handler; they call Start on it instead of refreshing directly,
        ''' and it calls Refresh, which dispatches to the UI thread.
        ''' </summary>
        Private _timedRefresh As TimedAction
        ''' <summary>
        ''' Holds the same singleton instance that Dispose deregisters from, so every registration
        ''' made through MessageService is removed there.
        ''' </summary>
        Private _messagingService As IMessagingService = MessagingService.MessagingService.Instance

        Public Sub New(dal As IControlCenterDAL, windowOpener As IOpenWindow)
            ' The column menu offers only sorting, because the two ColumnMenuItem flags are
            ' combined with Or into a single value.
            MyBase.New(Constants.SystemContactGridControlGuid, Nothing, IxbeDor.Controls.GridControl.Enums.ColumnMenuItem.SortAscending Or IxbeDor.Controls.GridControl.Enums.ColumnMenuItem.SortDescending, True, Nothing, True, True)
            _dal = dal
            _windowOpener = windowOpener
            ' Double-clicking or selecting a row resolves its detail view through this finder,
            ' which has ContactDetails as its single registered view.
            DetailsViewFinder = New SingleViewFinderFactory(Of SystemContactModel)().Create()
            DetailsViewFinder.Register(Of ContactDetails)()
            ' Every registration passes Me as the recipient, which lets Dispose remove all six
            ' with one Deregister(Me) call.
            MessageService.Register(Of IObjectCreatedEventMessage(Of Contact))(Me, Nothing, AddressOf HandleIObjectCreatedEventMessage)
            MessageService.Register(Of IObjectDeletedEventMessage(Of Contact))(Me, Nothing, AddressOf HandleIObjectDeletedEventMessage)
            MessageService.Register(Of IObjectModifiedEventMessage(Of Contact))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)
            MessageService.Register(Of ModifyContactEventMessage)(Me, Nothing, AddressOf HandleModifyContactEventMessage)
            MessageService.Register(Of CachedItemUpdatedEventMessage)(Me, Nothing, AddressOf HandleCachedItemUpdatedEventMessage)
            MessageService.Register(Of GridItemsAddedEventMessage(Of SystemContactModel))(Me, Nothing, AddressOf HandleGridItemsAddedEventMessage)

            ' Built after the registrations, but before any message can need it only if none
            ' arrives during construction, since the created and deleted handlers call Start on
            ' it.
            _timedRefresh= New TimedAction(500, AddressOf Refresh)

            ' Builds the header buttons from the current permissions and tells the view that
            ' HeaderItems and RowMenuItems changed.
            Call ReloadButtonsAndContextMenus()

            ' Runs the first load synchronously, so Items is non-null once the constructor
            ' returns.
            Call RefreshCommand.Execute(Nothing)
        End Sub

#Region " --- Properties --- "

        Public Overrides ReadOnly Property EmptyResultDisplayMessage As String
            Get
                Return "There are currently no system contacts to display"
            End Get
        End Property

        Public Overrides ReadOnly Property ShowEmptyResultImage As Boolean
            Get
                Return False
            End Get
        End Property

        Private ReadOnly Property MessageService As IMessagingService
            Get
                Return _messagingService
            End Get
        End Property

        Public Overrides ReadOnly Property Columns As IEnumerable(Of GridColumn)
            Get
                ' Built once on first read. Only the four columns with IsDefault True carry
                ' distinct Order values 0 to 3; the optional columns all use Order 0.
                If _columns Is Nothing Then
                    _columns = {
                        New GridColumn() With {.Header = "First Name", .PropertyName = "FirstName", .IsDefault = True, .Order = 0},
                        New GridColumn() With {.Header = "Last Name", .PropertyName = "LastName", .IsDefault = True, .Order = 1},
                        New GridColumn() With {.Header = "Email", .PropertyName = "Email", .IsDefault = True, .Order = 2},
                        New GridColumn() With {.Header = "Phone", .PropertyName = "PhoneNumber", .IsDefault = True, .Order = 3},
                        New GridColumn() With {.Header = "Address 1", .PropertyName = "Address1", .IsDefault = False, .Order = 0},
                        New GridColumn() With {.Header = "City", .PropertyName = "City", .IsDefault = False, .Order = 0},
                        New GridColumn() With {.Header = "State", .PropertyName = "State", .IsDefault = False, .Order = 0},
                        New GridColumn() With {.Header = "ZIP Code", .PropertyName = "ZipCode", .IsDefault = False, .Order = 0},
                        New GridColumn() With {.Header = "Cell", .PropertyName = "MobileNumber", .IsDefault = False, .Order = 0},
                        New GridColumn() With {.Header = "Fax", .PropertyName = "FaxNumber", .IsDefault = False, .Order = 0}
                    }
                End If
                Return _columns
            End Get
        End Property
        Private _columns As IEnumerable(Of GridColumn)

        ' Virtualizing collection of items that allows for the lazy loading of data
        Public Overrides ReadOnly Property Items As IBindableCollection(Of SystemContactModel)
            Get
                Return _asyncListSource
            End Get
        End Property
        ''' <summary>
        ''' Replaced, not refilled, on every refresh, so bindings must re-read Items after the
        ''' NotifyPropertyChanged in RefreshAction.
        ''' </summary>
        Private _asyncListSource As EvvaLinListSource(Of SystemContactModel)
        ''' <summary>
        ''' Triggers a full refresh, which swaps _asyncListSource, then yields once before returning
        ''' a list built from the new source.
        ''' </summary>
        Public Overrides Async Function GetItems() As Task(Of IEnumerable(Of SystemContactModel))
            Call RefreshCommand.Execute(Nothing)
            Await Task.Yield()
            Return _asyncListSource.ToList
        End Function

        ''' <summary>
        ''' The key source behind _asyncListSource; the message handlers read its CurrentKeys to
        ''' decide whether a change touches the rows shown.
        ''' </summary>
        Private _systemContactsListSource As SystemContactsListSource

        Private ReadOnly _refreshCommand As ICommand = New IxbeDor.RelayCommand(AddressOf RefreshAction)

        Public Overrides ReadOnly Property RefreshCommand As System.Windows.Input.ICommand
            Get
                Return _refreshCommand
            End Get
        End Property
        ''' <summary>
        ''' Marks the grid as loading, then swaps in a fresh key source and list source. IsLoading
        ''' is cleared later by ListSource_RelevantKeysObtained, not here.
        ''' </summary>
        Private Sub RefreshAction(param As Object)
            IsLoading = True

            ' Remove event handler but dont clean up the list source because the new list source can reuse the same keys
            If _systemContactsListSource IsNot Nothing Then
                ' Unhooking the old source keeps its RelevantKeysObtained from overwriting the
                ' counts for the new source.
                RemoveHandler _systemContactsListSource.RelevantKeysObtained, AddressOf ListSource_RelevantKeysObtained
            End If

            ' The DirectCast requires the injected DAL to be a ControlCenterREST; any other
            ' IControlCenterDAL throws InvalidCastException here.
            _systemContactsListSource = New SystemContactsListSource(DirectCast(_dal, ControlCenterREST).SystemContactRepo, DirectCast(_dal, ControlCenterREST).ComputerRepository)
            AddHandler _systemContactsListSource.RelevantKeysObtained, AddressOf ListSource_RelevantKeysObtained
            _systemContactsListSource.TargetType = ManagedType.None
            _systemContactsListSource.TargetId = 0

            ' Cleanup the list source
            If _asyncListSource IsNot Nothing Then
                ' The old list source is cleaned up only after the new key source exists and is
                ' hooked, per the comment above on key reuse.
                _asyncListSource.Cleanup()
            End If

            ' Set the new datasource
            _asyncListSource = New EvvaLinListSource(Of SystemContactModel)(_systemContactsListSource)
            ' Raised so the grid rebinds to the new EvvaLinListSource.
            NotifyPropertyChanged(NameOf(Items))
        End Sub

        Private _keyBindings As IEnumerable(Of KeyBinding)
        Public Overrides ReadOnly Property KeyBindings As IEnumerable(Of KeyBinding)
            Get
                ' Cached on first read, so the delete-key binding reflects the permissions at that
                ' moment; ReloadButtonsAndContextMenus rebuilds only the header buttons.
                If _keyBindings Is Nothing Then
                    If g_Permissions.SystemAccess(UserPermissions.ItSystemContactDelete) Then
                        ' The binding is given the Selection collection itself as its parameter,
                        ' but the delete command reads Selection directly and ignores that
                        ' parameter.
                        _keyBindings = {
                                            New KeyBinding(DeleteSystemContactCommand, Key.Delete, ModifierKeys.None) With {
                                                .CommandParameter = Selection
                                            }
                                        }
                    Else
                        _keyBindings = {}
                    End If
                End If
                Return _keyBindings
            End Get
        End Property

        ' This is all context menu items
        Private _rowMenuItems As IEnumerable(Of IContextMenuItem) = New List(Of IContextMenuItem)
        ''' <summary>
        ''' Always returns the empty list created with the field; ReloadButtonsAndContextMenus still
        ''' raises change notification for it.
        ''' </summary>
        Public Overrides ReadOnly Property RowMenuItems As IEnumerable(Of IContextMenuItem)
            Get
                Return _rowMenuItems
            End Get
        End Property
        Private _headerItems As IBindableCollection(Of IComboButtonViewModel)
        Public Overrides ReadOnly Property HeaderItems As IBindableCollection(Of IComboButtonViewModel)
            Get
                ' Lazily built if read before the constructor's reload; afterwards
                ' ReloadButtonsAndContextMenus replaces it directly.
                If _headerItems Is Nothing Then
                    _headerItems = GetHeaderButtons()
                End If
                Return _headerItems
            End Get
        End Property

        Public Overrides ReadOnly Property RowDoubleClickCommand As IPermissionCommand
            Get
                Return _rowDoubleClickCommand
            End Get
        End Property

        Private _rowDoubleClickCommand As IPermissionCommand = New IxbeDor.RelayCommand(AddressOf RowDoubleClickAction)
        ''' <summary>
        ''' Opens the contact form for the first selected row, passing its ContactId rather than its
        ''' Id.
        ''' </summary>
        Private Sub RowDoubleClickAction(prop As Object)
            Dim systemContact As SystemContactModel = Selection(0)
            _windowOpener.ContactForm(systemContact.ContactId, "", modEnums.ContactLoadModeType.None, 0, False)
        End Sub

#End Region

#Region " --- Commands --- "

        Public ReadOnly Property AddSystemContactCommand As IPermissionCommand = New IxbeDor.RelayCommand(AddressOf AddSystemContactAction)
        ''' <summary>
        ''' Enabled only when exactly one row is selected; see CanExecute.
        ''' </summary>
        Public ReadOnly Property DeleteSystemContactCommand As IPermissionCommand = New IxbeDor.RelayCommand(AddressOf DeleteSystemContactAction, AddressOf CanExecute)

        Private Sub DeleteSystemContactAction(param As Object)
            ' Deletion is delegated to a command looked up by Constants.ContactDeleteCommandGuid.
            ' If none is found, the action does nothing.
            Dim command As ICommand = CommandHelpers.GetCommand(Constants.ContactDeleteCommandGuid, Nothing)
            If command IsNot Nothing Then
                command.Execute(Selection(0))
            End If
        End Sub

        ''' <summary>
        ''' Selection with zero rows, several rows or Nothing all give False, so delete runs on one
        ''' contact at a time.
        ''' </summary>
        Private Function CanExecute(param As Object) As Boolean
            If Selection Is Nothing OrElse Selection.Count <> 1 Then Return False
            Return True
        End Function

        Private Async Sub AddSystemContactAction(param As Object)
            ' Passes -1 as the contact id and True as the last argument, where opening an existing
            ' contact passes its ContactId and False.
            _windowOpener.ContactForm(-1, "", modEnums.ContactLoadModeType.None, 0, True)
        End Sub

#End Region

#Region " --- Event subscriptions --- "

        ''' <summary>
        ''' Ignored until a key source exists. It refreshes when the new contact's Id is not a
        ''' positive integer, or lacks a Client or Location, or has a non-numeric client id, or has
        ''' both location and client ids below 1. For example, Id "12" with Client.Id "5" and
        ''' Location.Id 3 causes no refresh. Id "12" with Client.Id "x" and Location.Id 0 calls
        ''' Start twice, since a failed TryParse leaves clientAsInt at 0.
        ''' </summary>
        Private Sub HandleIObjectCreatedEventMessage(message As IObjectCreatedEventMessage(Of Contact))
            If _systemContactsListSource IsNot Nothing Then
                Dim systemAsInt As Integer = -1
                If Not Integer.TryParse(message.Item.Id, systemAsInt) OrElse systemAsInt < 1 Then
                    _timedRefresh.Start()
                ElseIf message.Item.Client Is Nothing OrElse message.Item.Location Is Nothing Then
                    _timedRefresh.Start()
                Else
                    Dim clientAsInt As Integer = -1
                    If Not Integer.TryParse(message.Item.Client.Id, clientAsInt) Then _timedRefresh.Start()

                    If message.Item.Location.Id < 1 AndAlso clientAsInt < 1 Then _timedRefresh.Start()
                End If
            End If
        End Sub

        Private Sub HandleIObjectDeletedEventMessage(message As IObjectDeletedEventMessage(Of Contact))
            ' Skipped when no keys are loaded. Example: with CurrentKeys {3, 7}, a deleted Id "7"
            ' refreshes, "9" does nothing, and "x" or "0" refreshes because the id cannot be
            ' checked.
            If _systemContactsListSource IsNot Nothing AndAlso _systemContactsListSource.CurrentKeys IsNot Nothing AndAlso _systemContactsListSource.CurrentKeys.Count <> 0 Then
                Dim deletedSystem As Integer = -1
                If Not Integer.TryParse(message.Item.Id, deletedSystem) OrElse deletedSystem < 1 Then
                    _timedRefresh.Start()
                Else
                    ' Keys are stored as objects and converted with Convert.ToInt32 before
                    ' comparison with the parsed id.
                    For Each key As Integer In _systemContactsListSource.CurrentKeys.Select(Function(converter) Convert.ToInt32(converter))
                        If key = deletedSystem Then
                            _timedRefresh.Start()
                            Exit For
                        End If
                    Next
                End If
            End If
        End Sub

        Private Sub HandleIObjectModifiedEventMessage(message As IObjectModifiedEventMessage(Of Contact))
            ' Same rule as the delete handler: it refreshes on an unparseable or non-positive id,
            ' or when the id is among the loaded keys.
            If _systemContactsListSource IsNot Nothing AndAlso _systemContactsListSource.CurrentKeys IsNot Nothing AndAlso _systemContactsListSource.CurrentKeys.Count <> 0 Then
                Dim modifiedSystem As Integer = -1
                If Not Integer.TryParse(message.Item.Id, modifiedSystem) OrElse modifiedSystem < 1 Then
                    _timedRefresh.Start()
                Else
                    For Each key As Integer In _systemContactsListSource.CurrentKeys.Select(Function(converter) Convert.ToInt32(converter))
                        If key = modifiedSystem Then
                            _timedRefresh.Start()
                            Exit For
                        End If
                    Next
                End If
            End If
        End Sub

        Private Sub HandleModifyContactEventMessage(message As ModifyContactEventMessage)
            ' Unlike the other handlers, an Add message passes even when no keys are loaded,
            ' because a new contact can fill an empty grid.
            If _systemContactsListSource IsNot Nothing AndAlso _systemContactsListSource.CurrentKeys IsNot Nothing AndAlso (_systemContactsListSource.CurrentKeys.Count <> 0 OrElse message.Type = ModifyContactEventMessage.ActionType.Add) Then
                ' Add messages and ids below 1 always refresh; other types refresh only when
                ' ContactId matches a loaded key.
                If message.Type = ModifyContactEventMessage.ActionType.Add OrElse message.ContactId < 1 Then
                    _timedRefresh.Start()
                Else
                    For Each key As Integer In _systemContactsListSource.CurrentKeys.Select(Function(converter) Convert.ToInt32(converter))
                        If key = message.ContactId Then
                            _timedRefresh.Start()
                            Exit For
                        End If
                    Next
                End If
            End If
        End Sub

        Private Sub HandleCachedItemUpdatedEventMessage(message As CachedItemUpdatedEventMessage)
            If message.ItemsUpdated IsNot Nothing Then
                ' Only permission and custom command or menu caches matter here. Any of them can
                ' change which header buttons the user may see.
                If message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.g_Permissions) OrElse
                        message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.RSUserClasses) OrElse
                        message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.RSCustomCommands) OrElse
                        message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.RSCustomMenus) Then
                    Call ReloadButtonsAndContextMenus()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Keeps the selection pinned to the first row. One selected row equal to the first does
        ''' nothing, and an empty selection gets the first row added. One selected row with a
        ''' different Id is replaced by the first row. Two or more selected rows pass through the
        ''' Else branch unchanged.
        ''' </summary>
        Private Sub HandleGridItemsAddedEventMessage(message As GridItemsAddedEventMessage(Of SystemContactModel))
            ' Returns at once while this handler is itself changing the selection.
            If _itemsUpdating Then Exit Sub

            ' Runs only when the key source has at least one key, since the handler reads Item(0)
            ' on it.
            If _systemContactsListSource IsNot Nothing AndAlso _systemContactsListSource.CurrentKeys IsNot Nothing AndAlso _systemContactsListSource.CurrentKeys.Count >= 1 Then
                If Selection IsNot Nothing Then
                    If Selection.Count = 1 AndAlso TypeOf _systemContactsListSource.Item(0) Is SystemContactModel AndAlso DirectCast(_systemContactsListSource.Item(0), SystemContactModel).Id = Selection.Item(0).Id Then
                        Exit Sub
                    ElseIf Selection.Count = 0 AndAlso _systemContactsListSource.Item(0) IsNot Nothing
                        Selection.Add(_systemContactsListSource.Item(0))
                    Else
                        ' Set before Clear and Add and reset after them, so a GridItemsAdded
                        ' message raised by this change returns early.
                        _itemsUpdating = True
                        If Selection.Count = 1 AndAlso TypeOf _systemContactsListSource.Item(0) Is SystemContactModel AndAlso Selection.Item(0).Id <> DirectCast(_systemContactsListSource.Item(0), SystemContactModel).Id Then
                            Selection.Clear()
                            Selection.Add(_systemContactsListSource.Item(0))
                        End If
                        _itemsUpdating = False
                    End If
                End If
            End If
        End Sub

#End Region

#Region " --- Functions --- "

        Private Function GetHeaderButtons() As BindableCollection(Of IComboButtonViewModel)
            Dim buttons As New BindableCollection(Of IComboButtonViewModel)
            If g_Permissions.SystemAccess(UserPermissions.ItSystemContactAdd) Then
                ' The Add button needs no parameter because AddSystemContactAction ignores it.
                buttons.Add(New ComboButtonViewModel(AddSystemContactCommand, "Add", Guid.Empty, 0) With {.CommandParameter = Nothing})
            End If

            If g_Permissions.SystemAccess(UserPermissions.ItSystemContactDelete) Then
                ' The Delete button gets the same Selection collection as the key binding, and its
                ' CanExecute enforces a single selected row.
                buttons.Add(New ComboButtonViewModel(DeleteSystemContactCommand, "Delete", Guid.Empty, 19) With {.CommandParameter = Selection})
            End If
            Return buttons
        End Function

        Private Sub ReloadButtonsAndContextMenus()
            ' The buttons are always rebuilt, never cached, so a permission change shows up at
            ' once; the HeaderItems getter's lazy path does not run again.
            _headerItems = GetHeaderButtons()
            NotifyPropertyChanged(NameOf(HeaderItems))
            NotifyPropertyChanged(NameOf(RowMenuItems))
        End Sub

        Private Sub Refresh()
            ' TimedAction calls this method. BeginInvoke queues the refresh on the application's
            ' dispatcher, so RefreshAction replaces the bound collections on the UI thread; the
            ' call is not awaited.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(Sub() RefreshCommand.Execute(Nothing))
        End Sub

        ''' <summary>
        ''' Base cleanup runs first. Deregistration happens only on an explicit dispose, which stops
        ''' further message handlers from touching this instance.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            MyBase.Dispose(disposing)

            If disposing Then
                MessagingService.MessagingService.Instance.Deregister(Me)
            End If
        End Sub

        ' Handler of event triggered by ListSource after it finds the number of items in the datasource
        Private Async Sub ListSource_RelevantKeysObtained(value As Integer)
            ' Captures the source that raised the event, so the Finally block below can tell
            ' whether a refresh replaced it while the count was awaited.
            Dim source As SystemContactsListSource = _systemContactsListSource
            Try
                ' The event value becomes the filtered count, while the total count comes from a
                ' separate asynchronous call on the same source.
                FilteredItemCount = value
                TotalItemCount = Await source.GetTotalCountAsync

                ' This is the last thing that happens... so force a grid refresh
                NotifyPropertyChanged(NameOf(Items))
            Catch ex As Exception
                ' The error is logged and not rethrown, because an Async Sub has no caller to
                ' receive it; the counts keep whatever values they already had.
                g_Logger.LogEvent("An error occured trying to get the system contacts count from REST. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
            Finally
                ' IsLoading is cleared even when the count call fails, so the grid never stays in
                ' its loading state. A source replaced meanwhile leaves IsLoading to the new one.
                If source Is _systemContactsListSource Then IsLoading = False
            End Try
        End Sub

#End Region
    End Class
End Namespace
