' Drives a contacts grid: it supplies the column set, key bindings, header buttons, row context
' menus and permission-gated commands, and exposes contacts loaded page by page through a
' ContactsListSource wrapped in an EvvaLinListSource. The constructor registers for messaging
' events, and each handler checks whether the event touches the current Target (a client,
' location, group, or all contacts) before starting one of two TimedActions: one requeues a
' refresh, the other rebuilds buttons and menus on the UI dispatcher. RefreshAction replaces both
' list sources, and ListSource_RelevantKeysObtained then fills the filtered and total counts and
' ends the loading state. Menus and header buttons are built lazily on first read and replaced
' whenever scripts, cached permissions or plugins change. Dispose deregisters every message
' subscription made in the constructor.
Imports System.Threading
Imports System.Windows.Input

Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Controls.GridControl.Interfaces
Imports IxbeDor.Interfaces
Imports IxbeDor.Services.ViewFinder
Imports IxbeDor.Services.ViewFinder.Classes
Imports IxbeDor.Controls.GridControl.Classes
Imports IxbeDor.Controls.GridControl.Enums
Imports IxbeDor.Controls.ComboButton.Classes
Imports IxbeDor.Controls.ComboButton.Interfaces
Imports IxbeDor.Services.WindowService.Interfaces
Imports IxbeDor.Services.WindowService.Enums

Imports EvvaLin.Interfaces
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models

Imports MireVia.ControlCenter.DAL.InfiniteScrolling
Imports MireVia.ControlCenter.Views.GridControls.Details
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Events.UIEvents.ControlCenter
Imports MireVia.MessagingService.Interfaces
Imports MireVia.Commands
Imports MireVia.ContextMenuService

Namespace ControlCenter.ViewModels.Dataviews

    Public Class ContactGridControlViewModel
        Inherits BaseVolatileGridControlViewModel(Of ContactModel)
        ''' <summary>
        ''' RefreshAction DirectCasts this to ControlCenterREST to reach its repositories, so at
        ''' runtime it must be that type or the refresh throws InvalidCastException.
        ''' </summary>
        Private _dal As IControlCenterDAL
        Private _windowOpener As IOpenWindow
        ''' <summary>
        ''' Re-entrancy guard: true only while HandleGridItemsAddedEventMessage is replacing the
        ''' selection, so a grid-items-added message raised during that change is ignored instead of
        ''' recursing.
        ''' </summary>
        Private _itemsUpdating As Boolean = False
        ''' <summary>
        ''' Started by script, import, cache and plugin events; when it fires it runs
        ''' ReloadButtonsAndContextMenus, with a delay value of 1000 passed to TimedAction.
        ''' </summary>
        Private _timedContextAndButtonReload As TimedAction
        ''' <summary>
        ''' Started by data events that affect the visible contacts; when it fires it runs Refresh,
        ''' which queues the base class refresh on the dispatcher.
        ''' </summary>
        Private _timedRefresh As TimedAction
        ''' <summary>
        ''' Messaging and localization come from shared singletons, while the window service is
        ''' created per view model.
        ''' </summary>
        Private _messagingService As MessagingService.Interfaces.IMessagingService = MessagingService.MessagingService.Instance
        Private _localizationService As ILocalizationService = Localization.LocalizationService.Instance
        Private _windowService As IWindowService = New IxbeDor.Services.WindowService.WindowService()

#Region "Private Properties"
        Private ReadOnly Property MessageService As MessagingService.Interfaces.IMessagingService
            Get
                Return _messagingService
            End Get
        End Property

        Private ReadOnly Property LocalizationService As ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        Private ReadOnly Property WindowService As IWindowService
            Get
                Return _windowService
            End Get
        End Property

        ''' <summary>
        ''' Rebuilt on every read from the current Selection, so the script list always matches the
        ''' selected contacts; each Id goes through Convert.ToInt32, so a non-numeric Id raises a
        ''' FormatException here.
        ''' </summary>
        Private ReadOnly Property ContactScripts As IEnumerable(Of IContextMenuItem)
            Get
                Return ContextMenuServiceHelper.GetScriptContextMenus(_dal, Selection.Select(Function(x) Convert.ToInt32(x.Id)), ManagedType.Contact, False, True, Nothing, Nothing, False)
            End Get
        End Property
        Private _columns As IEnumerable(Of GridColumn)

        Private _keyBindings As IEnumerable(Of KeyBinding)

        Private _rowMenuItems As IEnumerable(Of IContextMenuItem)

        ''' <summary>
        ''' Lazily built cache behind HeaderItems; ReloadButtonsAndContextMenus overwrites it rather
        ''' than clearing it.
        ''' </summary>
        Private _headerItems As IBindableCollection(Of IComboButtonViewModel)

        ''' <summary>
        ''' The wrapper exposed as Items; it is Nothing until the first RefreshAction and is
        ''' replaced, after Cleanup, on every later refresh.
        ''' </summary>
        Private _asyncListSource As EvvaLinListSource(Of ContactModel)
        ''' <summary>
        ''' The source that actually loads contacts and reports CurrentKeys; message handlers test
        ''' against those keys to decide whether an event concerns the loaded rows.
        ''' </summary>
        Private _contactsListSource As ContactsListSource

        ''' <summary>
        ''' No CanExecute delegate is given, so refresh is always available.
        ''' </summary>
        Private _refreshCommand As ICommand = New RelayCommand(AddressOf RefreshAction, Nothing, Nothing, False, Nothing)

        Private _addCommand As IPermissionCommand

        Private _deleteCommand As IPermissionCommand
        Private _openCommand As IPermissionCommand
        ''' <summary>
        ''' Built once at field initialization with its own execute, can-execute and may-execute
        ''' delegates, unlike the Add, Delete, Open and Send Password commands, which look up a
        ''' shared command and wrap it.
        ''' </summary>
        Private _removeFromGroupCommand As IPermissionCommand = New RelayCommand(AddressOf RemoveFromGroupExecute, AddressOf RemoveFromGroupCanExecute, AddressOf RemoveFromGroupMayExecute, False, Nothing)
        Private _sendPasswordCommand As IPermissionCommand
#End Region

#Region "Construction and Initialization"

        Public Sub New(ByVal dal As IControlCenterDAL, ByVal windowOpener As IOpenWindow)
            ' Passes this grid's GUID to the base; GetHeaderButtons later compares plugin header
            ' items against that Guid.
            MyBase.New(Constants.ContactGridControlGuid, infiniteScrolling:=True)

            _dal = dal
            _windowOpener = windowOpener

            ' ContactDetails is registered as the details view shown for ContactModel rows.
            DetailsViewFinder = New SingleViewFinderFactory(Of ContactModel)().Create()
            DetailsViewFinder.Register(Of ContactDetails)()

            ' Each registration maps a message type to a handler; the overloaded HandleIObject*
            ' names are resolved by message type, and Client deletion goes to its own handler
            ' because it must scan loaded items instead of keys.
            MessageService.Register(Of ModifyContactEventMessage)(Me, Nothing, AddressOf HandleModifyContactEventMessage)
            MessageService.Register(Of ImportEventMessage)(Me, Nothing, AddressOf HandleImportEventMessage)
            MessageService.Register(Of ModifyScriptEventMessage)(Me, Nothing, AddressOf HandleModifyScriptEventMessage)
            MessageService.Register(Of CachedItemUpdatedEventMessage)(Me, Nothing, AddressOf HandleCachedItemUpdatedEventMessage)
            MessageService.Register(Of PluginInvalidatedContextMenuEventMessage)(Me, Nothing,
                                                                                 AddressOf _
                                                                                     HandlePluginInvalidatedContextMenuEventMessage)
            MessageService.Register(Of IObjectCreatedEventMessage(Of Contact))(Me, Nothing, AddressOf HandleIObjectCreatedEventMessage)
            MessageService.Register(Of IObjectCreatedEventMessage(Of GroupContact))(Me, Nothing,
                                                                                    AddressOf HandleIObjectCreatedEventMessage)
            MessageService.Register(Of IObjectModifiedEventMessage(Of Client))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)
            MessageService.Register(Of IObjectModifiedEventMessage(Of Contact))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)
            MessageService.Register(Of IObjectModifiedEventMessage(Of Group))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)
            MessageService.Register(Of IObjectModifiedEventMessage(Of Location))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)
            MessageService.Register(Of IObjectDeletedEventMessage(Of Client))(Me, Nothing, AddressOf HandleClientDeletedEventMessage)
            MessageService.Register(Of IObjectDeletedEventMessage(Of Contact))(Me, Nothing, AddressOf HandleIObjectDeletedEventMessage)
            MessageService.Register(Of GridItemsAddedEventMessage(Of ContactModel))(Me, Nothing, AddressOf HandleGridItemsAddedEventMessage)

            DefaultEmptyMessage = "There are currently no contacts to display"
            DefaultEmptyGroupMessage =
                "You must expand the parent/child group node(s) and then select a specific group to display contacts"
            ' Starts on the general empty text; the group variant is kept in
            ' DefaultEmptyGroupMessage for the base to use.
            EmptyMessage = DefaultEmptyMessage
            _timedContextAndButtonReload = New TimedAction(1000, AddressOf ReloadButtonsAndContextMenus)

            _timedRefresh = New TimedAction(500, AddressOf Refresh)

            ' Runs once at construction, but the work is queued on the dispatcher and does nothing
            ' unless IsLoaded is true by then; the lazy HeaderItems and RowMenuItems getters cover
            ' the first read either way.
            ReloadButtonsAndContextMenus()
        End Sub

        ''' <summary>
        ''' Builds header buttons in a fixed order: Add, Scripts, the one pinned plugin button, then
        ''' the remaining plugin buttons sorted by Header.
        ''' </summary>
        Private Function GetHeaderButtons() As BindableCollection(Of IComboButtonViewModel)
            Dim ret As New BindableCollection(Of IComboButtonViewModel)

            ' Add appears only when the user holds both the group-removal permission and contact
            ' read/write permission.
            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.RemoveComputersFromAGroup) AndAlso g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ReadWriteContact) Then
                ret.Add(New ComboButtonViewModel(AddCommand, LocalizationService.GetString("Global", "Add", True), Guid.Empty, 0), Nothing)
            End If

            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ExecuteContactScripts) Then
                ret.Add(New GridControlComboButtonViewModel(ContactScripts,
                                                            LocalizationService.GetString("Global", "Scripts", True),
                                                            Guid.Empty, 149, True) With {
                            .CommandParameter = Selection
                        }, Nothing)
            End If

            ' Keyed by each plugin item's Guid, so two header items for this grid with the same
            ' Guid would make Add throw ArgumentException.
            Dim pluginButtons As New Dictionary(Of Guid, ComboButtonViewModel)

            For Each item As IxbeDor.Integrations.Interfaces.IGridControlHeaderItem In objPlugin.GridControlHeaderItems
                ' Only plugin items aimed at this grid's Guid are kept; items for other grids are
                ' skipped.
                If item.GridControlGuid = Guid Then
                    pluginButtons.Add(item.Guid, ClonePluginComboButton(item))
                End If
            Next
            ' A Static local, so the GUID is created once rather than on every rebuild; the plugin
            ' button with this id is placed ahead of all other plugin buttons.
            Static pluginButtonPosition As New Guid("DD6B02A7-45F2-4D0A-8B56-D0635C4FCBCC")

            If pluginButtons.ContainsKey(pluginButtonPosition) Then
                ret.Add(pluginButtons(pluginButtonPosition), Nothing)
                ' Removed so the sorted loop below does not add the pinned button a second time.
                pluginButtons.Remove(pluginButtonPosition)
            End If

            For Each button As IComboButtonViewModel In (From c In pluginButtons.Values Order By c.Header)
                ret.Add(button, Nothing)
            Next

            ' Every button, plugin ones included, gets the live Selection collection as its
            ' parameter, so commands always act on whatever is selected when they run.
            For Each vm As ICommandHolder In ret
                vm.CommandParameter = Selection
            Next

            Return ret
        End Function

        ''' <summary>
        ''' Builds the row menu as sections: Open and Add; Scripts, Send Web Password and secondary
        ''' plugin items; Send To with transfer plugins; object-settings plugins; then Remove From
        ''' Group and Delete. Separators between the plugin sections are added only when the section
        ''' above got items.
        ''' </summary>
        Private Function GetContextMenuItems() As IEnumerable(Of IContextMenuItem)
            Dim ret As New List(Of IContextMenuItem)
            ' Tracks whether the current section added anything, so a separator is never placed
            ' after an empty section; it is reset after each separator it causes.
            Dim menuItemAdded As Boolean = False

            ret.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Open", True), OpenCommand, Nothing, False, Nothing))
            ret.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Add", True), AddCommand, Nothing, False, Nothing))
            ret.Add(New ContextMenuSeparator)

            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ExecuteContactScripts) Then
                Dim scripts As New ContextMenuItem(LocalizationService.GetString("Global", "Scripts", True), Nothing, Nothing, False, Nothing)
                ' Change notifications are suppressed while the children are filled and turned
                ' back on afterwards, so the menu is not told about each item one by one.
                scripts.Children.SuppressCollectionChanged = True

                For Each script In ContactScripts
                    scripts.Children.Add(script, Nothing)
                Next

                scripts.Children.SuppressCollectionChanged = False
                ret.Add(scripts)
            End If

            ret.Add(New ContextMenuItem("Send Web Password Email", SendPasswordCommand, Nothing, False, Nothing))

            Dim apps As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Contact, Constants.ClientContextMenuSecondaryCategory, Selection)

            ' GetPluginMenuItemsFromCache may return Nothing or an empty set; either way nothing
            ' is added.
            If apps IsNot Nothing AndAlso apps.Count > 0 Then
                ret.AddRange(apps)
            End If

            ret.Add(New ContextMenuSeparator)

            If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.RemoveComputersFromAGroup) Then
                Dim sendTo As New ContextMenuItem(LocalizationService.GetString("ContextMenu", "SendTo", True), Nothing, Nothing, False, Nothing)
                ' Each target command is looked up by constant, and any that come back Nothing are
                ' left out; the Send To submenu itself is still added when all three are missing.
                Dim sendToGroup As IPermissionCommand = CommandHelpers.GetPermissionCommand(Constants.SendToGroup)
                Dim sendToClient As IPermissionCommand = CommandHelpers.GetPermissionCommand(Constants.SendToClient)
                Dim sendToLocation As IPermissionCommand = CommandHelpers.GetPermissionCommand(Constants.SendToLocation)

                sendTo.Children.SuppressCollectionChanged = True

                If sendToClient IsNot Nothing Then
                    ' The shared command is wrapped in a new RelayCommand that forwards execute,
                    ' can-execute and may-execute, with Selection as the item's parameter.
                    sendTo.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Client", True),
                                                New RelayCommand(AddressOf sendToClient.Execute, AddressOf sendToClient.CanExecute, AddressOf sendToClient.MayExecute, False, Nothing),
                                                Selection, False, Nothing), Nothing)
                End If

                If sendToGroup IsNot Nothing Then
                    sendTo.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Group", True),
                                                New RelayCommand(AddressOf sendToGroup.Execute, AddressOf sendToGroup.CanExecute, AddressOf sendToGroup.MayExecute, False, Nothing),
                                                Selection, False, Nothing), Nothing)
                End If

                If sendToLocation IsNot Nothing Then
                    sendTo.Children.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Location", True),
                                                New RelayCommand(AddressOf sendToLocation.Execute, AddressOf sendToLocation.CanExecute, AddressOf sendToLocation.MayExecute, False, Nothing),
                                                Selection, False, Nothing), Nothing)
                End If

                sendTo.Children.SuppressCollectionChanged = False
                ret.Add(sendTo)
                menuItemAdded = True
            End If

            Dim items As IEnumerable(Of IContextMenuItem) = ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Contact,
                                                                                   Constants.ClientContextMenuTransferCommandCategory,
                                                                                   Selection)

            ' Transfer plugin items count toward the same section as Send To, so one separator
            ' follows either or both.
            If items IsNot Nothing AndAlso items.Count > 0 Then
                ret.AddRange(items)
                menuItemAdded = True
            End If

            If menuItemAdded Then
                ret.Add(New ContextMenuSeparator)
                menuItemAdded = False
            End If

            Dim plugins As IEnumerable(Of IContextMenuItem) =
                    ContextMenuServiceHelper.GetPluginMenuItemsFromCache(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Contact, Constants.ClientContextMenuObjectSettingsCategory, Selection)

            If plugins IsNot Nothing AndAlso plugins.Count > 0 Then
                ret.AddRange(plugins)
                menuItemAdded = True
            End If

            If menuItemAdded Then
                ret.Add(New ContextMenuSeparator)
                menuItemAdded = False
            End If

            ret.Add(New ContextMenuItem(LocalizationService.GetString("Global", "RemoveFromGroup", True), RemoveFromGroupCommand, Nothing, False, Nothing))
            ' Delete is given Selection as its parameter directly; Remove From Group reads Target
            ' and Selection itself and takes none.
            ret.Add(New ContextMenuItem(LocalizationService.GetString("Global", "Delete", True), DeleteCommand, Selection, False, Nothing))

            Return ret
        End Function

#End Region

#Region "Properties"
        ''' <summary>
        ''' Built once and cached. The first six columns are shown by default with Order 0 to 5, and
        ''' the last six are optional without an Order. Client.Name and Location.Name are nested
        ''' property paths on ContactModel.
        ''' </summary>
        Public Overrides ReadOnly Property Columns As IEnumerable(Of GridColumn)
            Get
                If _columns Is Nothing Then
                    _columns = New GridColumn() _
                        {
                            New GridColumn() With
                                {
                                    .Header = "First Name",
                                    .PropertyName = "FirstName",
                                    .IsDefault = True,
                                    .Order = 0
                                },
                            New GridColumn() With
                                {
                                    .Header = "Last Name",
                                    .PropertyName = "LastName",
                                    .IsDefault = True,
                                    .Order = 1
                                },
                            New GridColumn() With
                                {
                                    .Header = "Email",
                                    .PropertyName = "Email",
                                    .IsDefault = True,
                                    .Order = 2
                                },
                            New GridColumn() With
                                {
                                    .Header = "Phone",
                                    .PropertyName = "PhoneNumber",
                                    .IsDefault = True,
                                    .Order = 3
                                },
                            New GridColumn() With
                                {
                                    .Header = "Client",
                                    .PropertyName = "Client.Name",
                                    .IsDefault = True,
                                    .Order = 4
                                },
                            New GridColumn() With
                                {
                                    .Header = "Location",
                                    .PropertyName = "Location.Name",
                                    .IsDefault = True,
                                    .Order = 5
                                },
                            New GridColumn() With
                                {
                                    .Header = "Address 1",
                                    .PropertyName = "Address1",
                                    .IsDefault = False
                                },
                            New GridColumn() With
                                {
                                    .Header = "City",
                                    .PropertyName = "City",
                                    .IsDefault = False
                                },
                            New GridColumn() With
                                {
                                    .Header = "State",
                                    .PropertyName = "State",
                                    .IsDefault = False
                                },
                            New GridColumn() With
                                {
                                    .Header = "ZIP Code",
                                    .PropertyName = "ZipCode",
                                    .IsDefault = False
                                },
                            New GridColumn() With
                                {
                                    .Header = "Cell",
                                    .PropertyName = "MobileNumber",
                                    .IsDefault = False
                                },
                            New GridColumn() With
                                {
                                    .Header = "Fax",
                                    .PropertyName = "FaxNumber",
                                    .IsDefault = False
                                }
                        }
                End If

                Return _columns
            End Get
        End Property

        Public Overrides ReadOnly Property KeyBindings As IEnumerable(Of KeyBinding)
            Get
                If _keyBindings Is Nothing Then
                    ' Cached on first read, so the permission held at that moment decides the
                    ' binding for this view model's lifetime. Without the permission, an empty
                    ' array is cached, not Nothing, so the check is not repeated.
                    If g_Permissions.SystemAccess(PermissionsManager.UserPermissions.DeleteClientsLocationsComputers) Then
                        _keyBindings = New KeyBinding() _
                            {
                                New KeyBinding(DeleteCommand, Key.Delete, ModifierKeys.None) With {
                                    .CommandParameter = Selection
                                }
                            }
                    Else
                        _keyBindings = New KeyBinding() {}
                    End If
                End If

                Return _keyBindings
            End Get
        End Property

        ''' <summary>
        ''' Double-clicking a row runs the same open command as the context menu's Open item.
        ''' </summary>
        Public Overrides ReadOnly Property RowDoubleClickCommand As IPermissionCommand
            Get
                Return OpenCommand
            End Get
        End Property

        Public Overrides ReadOnly Property RowMenuItems As IEnumerable(Of IContextMenuItem)
            Get
                ' Built on first read; later rebuilds come only from ReloadButtonsAndContextMenus.
                If _rowMenuItems Is Nothing Then
                    _rowMenuItems = GetContextMenuItems()
                End If

                Return _rowMenuItems
            End Get
        End Property

        Public Overrides ReadOnly Property HeaderItems As IBindableCollection(Of IComboButtonViewModel)
            Get
                If _headerItems Is Nothing Then
                    _headerItems = GetHeaderButtons()
                End If

                Return _headerItems
            End Get
        End Property

        Public Overrides ReadOnly Property Items As IBindableCollection(Of ContactModel)
            Get
                ' Nothing until RefreshAction first runs; each refresh swaps in a new wrapper and
                ' raises a change for Items.
                Return _asyncListSource
            End Get
        End Property

        Public Overrides ReadOnly Property RefreshCommand As ICommand
            Get
                Return _refreshCommand
            End Get
        End Property

        ''' <summary>
        ''' The underlying permission command is looked up once and cached, but every read returns a
        ''' new RelayCommand around local methods that pass a TargetedObject built from Target
        ''' instead of the command parameter.
        ''' </summary>
        Private ReadOnly Property AddCommand As RelayCommand
            Get
                If _addCommand Is Nothing Then
                    _addCommand = CommandHelpers.GetPermissionCommand(Constants.ContactAddCommandGuid)
                End If

                Return New RelayCommand(AddressOf AddCommandExecute,
                                        AddressOf AddCommandCanExecute,
                                        AddressOf AddCommandMayExecute, True, Nothing)
            End Get
        End Property

        Private Sub AddCommandExecute(param As Object)
            ' The parameter is ignored; the target is Nothing when no Target is set, otherwise a
            ' TargetedObject from Target's key and type.
            _addCommand.Execute(If(Target Is Nothing, Nothing, New TargetedObject(Target.Key, Target.Type, Nothing)))
        End Sub

        Private Function AddCommandCanExecute(param As Object) As Boolean
            ' Adding is refused for a group target or for key 0 (all contacts); with no Target at
            ' all the decision falls through to the shared command.
            If Target IsNot Nothing AndAlso (Target.Type = ManagedType.Group OrElse Target.Key = 0) Then Return False
            Return _addCommand.CanExecute(If(Target Is Nothing, Nothing, New TargetedObject(Target.Key, Target.Type, Nothing)))
        End Function

        Private Function AddCommandMayExecute(param As Object) As Boolean
            ' Stricter than the can-execute check: with no Target the command is not offered at
            ' all.
            If Target Is Nothing OrElse Target.Type = ManagedType.Group OrElse Target.Key = 0 Then
                Return False
            Else
                Return _addCommand.MayExecute(If(Target Is Nothing, Nothing, New TargetedObject(Target.Key, Target.Type, Nothing)))
            End If
        End Function

        ''' <summary>
        ''' The shared delete command is cached; each read wraps it again with Selection as the
        ''' bound parameter.
        ''' </summary>
        Private ReadOnly Property DeleteCommand As RelayCommand
            Get
                If _deleteCommand Is Nothing Then
                    _deleteCommand = CommandHelpers.GetPermissionCommand(Constants.ContactDeleteCommandGuid)
                End If

                Return New RelayCommand(AddressOf _deleteCommand.Execute,
                                        AddressOf _deleteCommand.CanExecute,
                                        AddressOf _deleteCommand.MayExecute,
                                         _deleteCommand.MayExecuteChanges,
                                         Selection)
            End Get
        End Property

        ''' <summary>
        ''' Same caching and wrapping as DeleteCommand, using the contact open command.
        ''' </summary>
        Private ReadOnly Property OpenCommand As RelayCommand
            Get
                If _openCommand Is Nothing Then
                    _openCommand = CommandHelpers.GetPermissionCommand(Constants.ContactOpenCommandGuid)
                End If

                Return New RelayCommand(AddressOf _openCommand.Execute,
                                        AddressOf _openCommand.CanExecute,
                                        AddressOf _openCommand.MayExecute,
                                        _openCommand.MayExecuteChanges, Selection)
            End Get
        End Property

        Public ReadOnly Property RemoveFromGroupCommand As IPermissionCommand
            Get
                Return _removeFromGroupCommand
            End Get
        End Property

        ''' <summary>
        ''' Offered only when the user may remove items from groups and the grid is showing a group.
        ''' </summary>
        Private Function RemoveFromGroupMayExecute(parameter As Object) As Boolean
            If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.RemoveComputersFromAGroup) OrElse Target Is Nothing OrElse Target.Type <> ManagedType.Group Then
                Return False
            Else
                Return True
            End If
        End Function

        Private Function RemoveFromGroupCanExecute(parameter As Object) As Boolean
            ' Needs a real group (key 1 or above) and a non-empty selection; key 0 or a Nothing
            ' selection disables the command.
            If Target Is Nothing OrElse Target.Type <> ManagedType.Group OrElse Target.Key < 1 OrElse Selection Is Nothing Then
                Return False
            Else
                Return Selection.Any
            End If
        End Function

        ''' <summary>
        ''' Cached like DeleteCommand and bound to Selection; the matching menu item is added
        ''' without a permission check here, so the shared command's may-execute governs it.
        ''' </summary>
        Private ReadOnly Property SendPasswordCommand As RelayCommand
            Get
                If _sendPasswordCommand Is Nothing Then
                    _sendPasswordCommand = CommandHelpers.GetPermissionCommand(Constants.SendWebPasswordEmailCommandGuid)
                End If

                Return New RelayCommand(AddressOf _sendPasswordCommand.Execute,
                                        AddressOf _sendPasswordCommand.CanExecute,
                                        AddressOf _sendPasswordCommand.MayExecute, _sendPasswordCommand.MayExecuteChanges, Selection)
            End Get
        End Property

        Private Sub ReloadButtonsAndContextMenus()
            ' Queued on the application dispatcher because the timed action and message handlers
            ' can call this off the UI thread, and the new collections are bound to the view.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(
                New Action(
                    Sub()
                        ' Skipped while not loaded; the lazy getters build fresh collections on
                        ' the first read afterwards.
                        If IsLoaded Then
                            _rowMenuItems = GetContextMenuItems()
                            _headerItems = GetHeaderButtons()
                            NotifyPropertyChanged("HeaderItems")
                            NotifyPropertyChanged("RowMenuItems")
                        End If
                    End Sub))
        End Sub

        Private Sub Refresh()
            ' QueueRefresh comes from the base class; dispatching keeps it on the UI thread when
            ' called from _timedRefresh.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(New Action(Sub() QueueRefresh()))
        End Sub

#End Region

#Region "Messaging"
        ''' <summary>
        ''' Handles a new contact. It does nothing until contacts are loaded. An unparsable or
        ''' non-positive id forces a refresh. For a client target it refreshes when the contact's
        ''' client is missing or equals the target; for example, target client 5 with a new contact
        ''' for client 5 refreshes, while client 7 does nothing. Location targets work the same way.
        ''' Group targets, no target and all other types always refresh.
        ''' </summary>
        Private Sub HandleIObjectCreatedEventMessage(message As IObjectCreatedEventMessage(Of Contact))
            If IsLoaded AndAlso _contactsListSource IsNot Nothing AndAlso _contactsListSource.CurrentKeys IsNot Nothing Then
                Dim contactId As Integer = -1

                If Not Integer.TryParse(message.Item.Id, contactId) OrElse contactId < 1 Then
                    _timedRefresh.Start()
                    Return
                End If
                If Target IsNot Nothing AndAlso Target.Type = ManagedType.Client Then
                    If message.Item.Client Is Nothing OrElse String.IsNullOrEmpty(message.Item.Client.Id) Then
                        _timedRefresh.Start()
                        Return
                    End If

                    Dim clientId As Integer = -1

                    If Not Integer.TryParse(message.Item.Client.Id, clientId) OrElse clientId < 1 OrElse clientId = Target.Key Then
                        _timedRefresh.Start()
                        Return
                    End If
                ElseIf Target IsNot Nothing AndAlso Target.Type = ManagedType.Location Then
                    If message.Item.Location Is Nothing OrElse message.Item.Location.Id < 1 Then
                        _timedRefresh.Start()
                        Return
                    End If
                    If message.Item.Location.Id < 1 OrElse message.Item.Location.Id = Target.Key Then
                        _timedRefresh.Start()
                        Return
                    End If
                Else
                    _timedRefresh.Start()
                End If
            End If
        End Sub

        ''' <summary>
        ''' Refreshes only when the deleted contact's id is among the loaded keys, or when the id
        ''' cannot be parsed; with no loaded keys it does nothing.
        ''' </summary>
        Private Sub HandleIObjectDeletedEventMessage(message As IObjectDeletedEventMessage(Of Contact))
            If IsLoaded AndAlso _contactsListSource IsNot Nothing AndAlso _contactsListSource.CurrentKeys IsNot Nothing AndAlso _contactsListSource.CurrentKeys.Count <> 0 Then
                Dim contactId As Integer = -1

                If Not Integer.TryParse(message.Item.Id, contactId) OrElse contactId < 1 Then
                    _timedRefresh.Start()
                    Return
                End If

                ' Keys are converted with Convert.ToInt32 before the comparison, so they must be
                ' numeric.
                For Each item As Integer In _contactsListSource.CurrentKeys.Select(Function(converter) Convert.ToInt32(converter))
                    If item = contactId Then
                        _timedRefresh.Start()

                        Return
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Same rule as deletion: refresh only if the modified contact is currently loaded, or its
        ''' id is unparsable or below 1.
        ''' </summary>
        Private Sub HandleIObjectModifiedEventMessage(message As IObjectModifiedEventMessage(Of Contact))
            If IsLoaded AndAlso _contactsListSource IsNot Nothing AndAlso _contactsListSource.CurrentKeys IsNot Nothing AndAlso _contactsListSource.CurrentKeys.Count <> 0 Then
                Dim contactId As Integer = -1

                If Not Integer.TryParse(message.Item.Id, contactId) OrElse contactId < 1 Then
                    _timedRefresh.Start()
                    Return
                End If

                For Each item As Integer In _contactsListSource.CurrentKeys.Select(Function(converter) Convert.ToInt32(converter))
                    If item = contactId Then
                        _timedRefresh.Start()

                        Return
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Contact imports refresh the rows; script and packed-script imports only rebuild menus
        ''' and buttons, because they change the script lists; other import types are ignored.
        ''' </summary>
        Private Sub HandleImportEventMessage(message As ImportEventMessage)
            If IsLoaded AndAlso _contactsListSource IsNot Nothing AndAlso _contactsListSource.CurrentKeys IsNot Nothing Then
                If message.Type = ImportEventMessage.ImportType.Script OrElse message.Type = ImportEventMessage.ImportType.PackedScript OrElse message.Type = ImportEventMessage.ImportType.Contact Then
                    If message.Type = ImportEventMessage.ImportType.Contact Then
                        _timedRefresh.Start()
                    Else
                        _timedContextAndButtonReload.Start()
                    End If

                    Return
                End If
            End If
        End Sub

        ''' <summary>
        ''' Handles contact changes. Type None or a non-positive ContactId always refreshes. An
        ''' Update refreshes when the grid shows all contacts (key 0), a group, or the client or
        ''' location matching the message's ClientId/LocationId or the client/location that objCache
        ''' maps to ComputerId. Anything else refreshes only when ContactId is among the loaded
        ''' keys.
        ''' </summary>
        Private Sub HandleModifyContactEventMessage(message As ModifyContactEventMessage)
            If IsLoaded AndAlso _contactsListSource IsNot Nothing AndAlso _contactsListSource.CurrentKeys IsNot Nothing Then
                ' With no loaded keys only a None message gets through; a change to an unloaded
                ' contact cannot affect an empty grid.
                If _contactsListSource.CurrentKeys.Count <> 0 OrElse message.Type = ModifyContactEventMessage.ActionType.None Then
                    If message.Type = ModifyContactEventMessage.ActionType.None OrElse message.ContactId < 1 Then
                        _timedRefresh.Start()
                        Return
                    End If
                    If message.Type = ModifyContactEventMessage.ActionType.Update Then
                        If Target.Key = 0 OrElse Target.Type = ManagedType.Group OrElse (Target.Type = ManagedType.Client AndAlso (Target.Key = message.ClientId OrElse Target.Key = objCache.ComputerClientID(message.ComputerId))) OrElse (Target.Type = ManagedType.Location AndAlso (Target.Key = message.LocationId OrElse Target.Key = objCache.ComputerLocationID(message.ComputerId))) Then
                            _timedRefresh.Start()
                            Return
                        End If
                    End If

                    For Each item As Integer In _contactsListSource.CurrentKeys.Select(Function(converter) Convert.ToInt32(converter))
                        If item = message.ContactId Then
                            _timedRefresh.Start()

                            Return
                        End If
                    Next
                End If
            End If
        End Sub

        Private Sub HandleModifyScriptEventMessage(message As ModifyScriptEventMessage)
            ' Menus are rebuilt for any script update, for a script of unknown type, or for a
            ' contact script, since these can change the Scripts submenu and header button.
            If message.Type = ModifyScriptEventMessage.ActionType.Update OrElse message.IsUnknownScriptType OrElse message.IsContactScript Then
                _timedContextAndButtonReload.Start()
            End If
        End Sub

        Private Sub HandleCachedItemUpdatedEventMessage(message As CachedItemUpdatedEventMessage)
            If message.ItemsUpdated IsNot Nothing Then
                ' Only changes to permissions, user classes, custom commands or custom menus
                ' affect buttons and menus; other cache updates are ignored.
                If message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.g_Permissions) OrElse
                        message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.RSUserClasses) OrElse
                        message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.RSCustomCommands) OrElse
                        message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.RSCustomMenus) Then
                    _timedContextAndButtonReload.Start()
                End If
            End If
        End Sub

        Private Sub HandlePluginInvalidatedContextMenuEventMessage(message As PluginInvalidatedContextMenuEventMessage)
            _timedContextAndButtonReload.Start()
        End Sub

#Region "Referenced Entities and Inheritance Types"

        ''' <summary>
        ''' Acts only when the modified group is the current group target. A contact count that
        ''' differs from TotalItemCount refreshes at once. Otherwise each contact is checked against
        ''' the loaded keys, and the first one missing triggers a refresh; for example, with a total
        ''' of 3 and one listed id not loaded, the grid refreshes.
        ''' </summary>
        Private Sub HandleIObjectModifiedEventMessage(message As IObjectModifiedEventMessage(Of Group))
            Dim groupId As Integer = -1
            If Target Is Nothing OrElse Target.Type <> ManagedType.Group OrElse
                    Not Integer.TryParse(message.Item.Id, groupId) OrElse groupId < 1 OrElse
                    groupId <> Target.Key OrElse message.Item.Contacts Is Nothing Then Return

            If message.Item.Contacts.Count <> TotalItemCount Then
                _timedRefresh.Start()
                NotifyPropertyChanged("Count")
            ElseIf IsLoaded AndAlso _contactsListSource IsNot Nothing AndAlso _contactsListSource.CurrentKeys IsNot Nothing Then
                For Each detail As Contact In message.Item.Contacts
                    ' The Select is deferred, so each Contains below enumerates CurrentKeys again
                    ' at that moment.
                    Dim contactKeys As IEnumerable(Of Integer) =
                            _contactsListSource.CurrentKeys.Select(Function(conversion) Convert.ToInt32(conversion))

                    If contactKeys Is Nothing OrElse contactKeys.Count = 0 OrElse
                            Not contactKeys.Contains(Convert.ToInt32(detail.Id)) Then

                        _timedRefresh.Start()
                        NotifyPropertyChanged("Items")
                        Return
                    End If
                Next

                Return
            End If
        End Sub

        ''' <summary>
        ''' Ignored without a Target, with an invalid id, or with an empty name. A client target
        ''' with a different non-zero key is skipped. A location target refreshes only if objCache
        ''' maps that location to this client. Group, none and matching or all-client targets
        ''' refresh.
        ''' </summary>
        Private Sub HandleIObjectModifiedEventMessage(message As IObjectModifiedEventMessage(Of Client))
            If Target Is Nothing Then Return

            Dim clientId As Integer = -1
            If Not Integer.TryParse(message.Item.Id, clientId) OrElse clientId < 1 OrElse
                        String.IsNullOrEmpty(message.Item.Name) Then Return

            If Target.Type = ManagedType.Client AndAlso Target.Key <> clientId AndAlso Target.Key <> 0 Then Return
            ' ContainsKey is checked first so a location missing from objCache.LocationClientID is
            ' skipped instead of throwing on the lookup.
            If Target.Type = ManagedType.Location AndAlso Not (objCache.LocationClientID.ContainsKey(Target.Key) AndAlso objCache.LocationClientID(Target.Key) = clientId) Then Return

            _timedRefresh.Start()
        End Sub

        ''' <summary>
        ''' Skips ids below 1, updates carrying neither a name nor a client, and location targets
        ''' for another non-zero location; every other target type refreshes.
        ''' </summary>
        Private Sub HandleIObjectModifiedEventMessage(message As IObjectModifiedEventMessage(Of Location))
            If Target Is Nothing OrElse message.Item.Id < 1 Then Return
            If String.IsNullOrEmpty(message.Item.Name) AndAlso message.Item.Client Is Nothing Then Return
            If Target.Type = ManagedType.Location AndAlso message.Item.Id <> Target.Key AndAlso Target.Key <> 0 Then Return

            _timedRefresh.Start()
        End Sub

        ''' <summary>
        ''' A contact added to a group refreshes only when that exact group (id 1 or above) is the
        ''' current target.
        ''' </summary>
        Private Sub HandleIObjectCreatedEventMessage(message As IObjectCreatedEventMessage(Of GroupContact))
            Dim groupId As Integer = -1
            If Target Is Nothing OrElse Target.Type <> ManagedType.Group OrElse
                    Not Integer.TryParse(message.Item.GroupId, groupId) OrElse
                    groupId < 1 OrElse groupId <> Target.Key Then Return

            _timedRefresh.Start()
        End Sub

        ''' <summary>
        ''' Refreshes only if a loaded row belongs to the deleted client. The match compares Id
        ''' strings, so the parsed clientId only serves to reject a non-numeric id.
        ''' </summary>
        Private Sub HandleClientDeletedEventMessage(message As IObjectDeletedEventMessage(Of Client))
            Dim clientId As Integer = 0

            If Target Is Nothing OrElse message.Item Is Nothing OrElse Not Integer.TryParse(message.Item.Id, clientId) OrElse _contactsListSource Is Nothing OrElse Not _contactsListSource._itemList.Any(Function(c)
                                                                                                                                                                                                  Return c IsNot Nothing AndAlso c.Client IsNot Nothing AndAlso c.Client.Id = message.Item.Id
                                                                                                                                                                                              End Function) Then Return

            _timedRefresh.Start()
        End Sub
#End Region
#End Region

        Private Sub HandleGridItemsAddedEventMessage(message As GridItemsAddedEventMessage(Of ContactModel))
            ' Runs only while visible, loaded, not already inside this handler, with at least one
            ' loaded key and a non-Nothing Selection.
            If IsVisible AndAlso IsLoaded AndAlso Not _itemsUpdating AndAlso _contactsListSource IsNot Nothing AndAlso _contactsListSource.CurrentKeys IsNot Nothing AndAlso _contactsListSource.CurrentKeys.Count >= 1 AndAlso Not Selection Is Nothing Then
                ' If the selection is exactly the first loaded row, nothing changes. An empty
                ' selection gets the first row. A single different selection is replaced by the
                ' first row. Two or more selected rows are left as they are, because the inner
                ' count check fails.
                If Selection.Count <> 1 OrElse Not TypeOf _contactsListSource(0) Is ContactModel OrElse CType(_contactsListSource(0), ContactModel).Id <> Selection(0).Id Then
                    If Selection.Count = 0 Then
                        Selection.Add(CType(_contactsListSource(0), ContactModel), Nothing)
                    Else
                        ' Set before Clear and Add so any grid-items-added message raised by the
                        ' selection change is ignored by the guard above.
                        _itemsUpdating = True

                        If Selection.Count = 1 AndAlso Selection(0).Id <> CType(_contactsListSource(0), ContactModel).Id Then
                            Selection.Clear()
                            Selection.Add(CType(_contactsListSource(0), ContactModel), Nothing)
                        End If

                        _itemsUpdating = False
                    End If
                End If
            End If
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            ' The base is disposed first, then every subscription made in the constructor is
            ' removed, so no handler runs on a disposed view model.
            MyBase.Dispose(disposing)
            If disposing Then
                MessagingService.MessagingService.Instance.Deregister(Me)
            End If
        End Sub

        ''' <summary>
        ''' Branch order matters: ManagedType.None counts every system contact; key 0 on any
        ''' non-group type counts all contacts; client and location use their key; group key 0, or a
        ''' group the user cannot access, gives 0 without a call.
        ''' </summary>
        Public Overrides Async Function GetCount() As Task(Of Integer)
            If Target.Type = ManagedType.None Then
                'Get count of all contacts
                Return Await _dal.GetSystemContactsCountAsync()
            ElseIf Target.Key = 0 AndAlso Target.Type <> ManagedType.Group Then
                'Get count for all contacts
                Return Await _dal.GetAllContactsCountAsync()
            ElseIf Target.Type = ManagedType.Client Then
                Return Await _dal.GetContactsForClientCountAsync(Target.Key)
            ElseIf Target.Type = ManagedType.Location Then
                Return Await _dal.GetContactsForLocationCountAsync(Target.Key)
            ElseIf Target.Type = ManagedType.Group Then
                If Target.Key = 0 Then
                    Return Await System.Threading.Tasks.Task.FromResult(0)
                ElseIf g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AllGroups) OrElse (Not String.IsNullOrWhiteSpace(g_Permissions.AccessGroups) AndAlso g_Permissions.AccessGroupIDList.Contains(Target.Key)) Then
                    Return Await _dal.GetContactsForGroupCountAsync(Target.Key)
                Else
                    Return Await System.Threading.Tasks.Task.FromResult(0)
                End If
            Else
                Return Await System.Threading.Tasks.Task.FromResult(0)
            End If
        End Function

        Private Async Sub RefreshAction(param As Object)
            ' Marks the view loaded so message handlers start reacting, and starts the loading
            ' state that ListSource_RelevantKeysObtained ends.
            IsLoaded = True
            IsLoading = True

            If _contactsListSource IsNot Nothing Then
                ' The handler is detached from the old source before it is replaced, so a late key
                ' count from a superseded source no longer updates the counts.
                RemoveHandler _contactsListSource.RelevantKeysObtained, AddressOf ListSource_RelevantKeysObtained
            End If

            _contactsListSource = New _
                ContactsListSource(DirectCast(Me._dal, ControlCenterREST).ContactsRepo, DirectCast(Me._dal, ControlCenterREST).ComputerRepository, DirectCast(Me._dal, ControlCenterREST).GroupContactRepository)

            AddHandler _contactsListSource.RelevantKeysObtained, AddressOf ListSource_RelevantKeysObtained

            ' Without a Target the new source keeps its default target id and type.
            If Target IsNot Nothing Then
                _contactsListSource.TargetId = Target.Key
                _contactsListSource.TargetType = Target.Type
            End If

            If _asyncListSource IsNot Nothing Then
                ' The old wrapper is cleaned up before it is dropped, and the raised Items change
                ' makes the grid rebind to the new one.
                _asyncListSource.Cleanup()
            End If

            _asyncListSource = New EvvaLinListSource(Of ContactModel)(_contactsListSource)
            NotifyPropertyChanged("Items")
        End Sub

        Private Async Sub RemoveFromGroupExecute(param As Object)
            ' The confirmation lists each selected contact as "First Last (Id)" joined by commas.
            Dim groupName As String = String.Join(",", Selection.Select(Function(person) $"{person.FirstName} {person.LastName} ({person.Id})"))

            ' Declining the confirmation leaves the selection and the group untouched.
            If Not WindowService.ActionableResult(String.Format("Are you sure you want to remove the following contacts from this group? {0}{0}{1}", System.Environment.NewLine, groupName), "Confirm Removal", "REMOVE") Then Exit Sub

            Dim items As New List(Of Contact)

            For Each item As Contact In Selection
                ' Removals run one at a time, and each contact whose removal reports False is
                ' collected for the failure dialog.
                If Await _dal.DeleteGroupContactAsync(Target.Key.ToString, item.Id) = False Then items.Add(item)
            Next

            If items.Any() Then
                groupName = String.Join(",", items.Select(Function(person) $"{person.FirstName} {person.LastName} ({person.Id})"))
                WindowService.ShowDialog(String.Format("Unable to remove the following contacts from this group: {0}{0}{1}", System.Environment.NewLine, groupName), "Could Not Remove Items", DialogButtons.OK)
            End If

            ' The grid is reloaded even when some removals failed, so it shows the group's actual
            ' membership.
            RefreshAction(Nothing)
        End Sub

        ''' <summary>
        ''' value is the filtered key count. The total is fetched separately; if that call fails,
        ''' the total is shown as 0 and logged. The Finally block ends the loading state started
        ''' in RefreshAction, unless a later RefreshAction has replaced the source meanwhile.
        ''' </summary>
        Private Async Sub ListSource_RelevantKeysObtained(ByVal value As Integer)
            ' The source is captured before the await so the Finally block can tell whether a
            ' later RefreshAction replaced it.
            Dim source As ContactsListSource = _contactsListSource
            ' Set before the await, so the filtered count shows even when fetching the total
            ' fails.
            FilteredItemCount = value
            Try
                TotalItemCount = Await _contactsListSource.GetTotalCountAsync
                NotifyPropertyChanged("Items")
            Catch ex As Exception
                TotalItemCount = 0
                g_Logger.LogEvent("An error occured trying to get the contacts count from REST. Message: " & ex.Message, EventLogEntryType.Error, 1, False)
            Finally
                If source Is _contactsListSource Then IsLoading = False
            End Try
        End Sub

    End Class
End Namespace
