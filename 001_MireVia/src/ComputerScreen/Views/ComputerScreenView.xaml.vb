' Implements the code-behind for a window that shows one computer's data tiles, toolbar menus,
' notifications and details panel, around a ComputerScreenViewModel that it creates once content
' is first rendered. The parameterized constructor takes the single slot of _loadLock, and
' ContentRendered releases it after the view model's initial load, so the public Activate and
' MaximizeTile calls wait until loading has finished and then run one at a time. ViewModel
' property changes drive the UI: the title, the contact dropdown, a hosted Windows Forms tab for
' legacy plugin tiles, and the rebinding of the maximized tile. Mouse, keyboard and drag-and-drop
' handlers pass gestures to the view model. Closing can be cancelled for pending changes;
' otherwise it unhooks handlers, clears bindings, disposes the view model and saves the window
' state to the registry.
Imports System.ComponentModel
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Data
Imports System.Windows.Forms.Integration
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports DevExpress.Xpf.Grid
Imports Microsoft.OData.Client
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Controls.Notifications
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Interfaces
Imports IxbeDor.ODataServerMode
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Controls
Imports MireVia.ComputerScreen.Interfaces
Imports MireVia.ComputerScreen.ViewModels
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data

Namespace ComputerScreen.Views

    ''' <summary>
    ''' Interaction logic for ComputerScreenView.xaml
    ''' </summary>
    Partial Public Class ComputerScreenView : Inherits Window

        ''' <summary>
        ''' No-op disposable that gives the Using block in ContentRendered something to dispose when
        ''' there is no previous view model to replace.
        ''' </summary>
        Private Class DummyDisposable : Implements IDisposable
            Public Sub Dispose() Implements IDisposable.Dispose

            End Sub
        End Class

#Region "Static Fields/Data"

        ''' <summary>
        ''' True while DataTile_MouseMove has a drag running, so further mouse moves cannot start a
        ''' second DoDragDrop.
        ''' </summary>
        Private _isTileDragging As Boolean

        ''' <summary>
        ''' Runs once, before the first window is created, and pairs each modal view model type with
        ''' the modal window type so the dialog service can open the right window for a given view
        ''' model.
        ''' </summary>
        Shared Sub New()
            Try
                DialogService.RegisterType(Of EditValueModalViewModel, EditValueModal)()
                DialogService.RegisterType(Of WorkspaceEditorViewModel, WorkspaceEditorModal)()
                DialogService.RegisterType(Of CommandPromptModalViewModel, CommandPromptModal)()
                DialogService.RegisterType(Of ScreenshotViewerModalViewModel, ScreenshotViewerModal)()
                DialogService.RegisterType(Of TelnetSSHModalViewModel, TelnetSSHModal)()
                DialogService.RegisterType(Of IpRangeModalViewModel, IpRangeModal)()
                DialogService.RegisterType(Of SnmpTrapAcceptanceCriteriaModalViewModel, SnmpTrapAcceptanceCriteriaModal)()
                DialogService.RegisterType(Of SyslogMonitorModalViewModel, SyslogMonitorModal)()
                DialogService.RegisterType(Of ElnoLinFileSelectionModalViewModel, ElnoLinFileSelectionModal)()
                DialogService.RegisterType(Of ComboBoxSelectionModalViewModel, ComboBoxSelectionModal)()
                DialogService.RegisterType(Of AddRoleModalViewModel, AddRoleModal)()
                DialogService.RegisterType(Of DialogModalViewModel, DialogModal)()
                DialogService.RegisterType(Of AddShareFolderModalViewModel, AddShareFolderModal)()
                DialogService.RegisterType(Of MapNetworkDriveModalViewModel, MapNetworkDriveModal)()
                DialogService.RegisterType(Of ScriptLogsModalViewModel, ScriptLogsModal)()
                DialogService.RegisterType(Of UninstallApplicationModalViewModel, UninstallApplicationModal)()
                DialogService.RegisterType(Of CrossReferenceModalViewModel, CrossReferenceModal)()
                DialogService.RegisterType(Of UserEditModalViewModel, UserEditModal)()
            Catch ex As Exception

            End Try

        End Sub

        ''' <summary>
        ''' Maps tab names from MaximizeTile(computerId, tabName) to tile GUIDs, ignoring case, so
        ''' "drives" and "Drives" both match. Several tab names ("Hardware", "Devices", "Drives",
        ''' "Printers") lead to the same hardware tile.
        ''' </summary>
        Private Shared ReadOnly TabTileMappings As New Dictionary(Of String, Guid)(StringComparer.OrdinalIgnoreCase) From {
            {"Info", Constants.ExtraDataFieldsTileGUID},
            {"Network Probe", Constants.NetworkProbeTileGUID},
            {"Hardware", Constants.HardwareTileGUID},
            {"Devices", Constants.HardwareTileGUID},
            {"Drives", Constants.HardwareTileGUID},
            {"Network", Constants.NetworkTileGUID},
            {"Printers", Constants.HardwareTileGUID},
            {"Processes", Constants.ProcessesTileGUID},
            {"Software", Constants.SoftwareTileGUID},
            {"Services", Constants.ServicesTileGUID},
            {"Commands", Constants.CommandsTileGUID},
            {"Patching", Constants.PatchingTileGUID},
            {"Logs", Constants.LogsTileGUID},
            {"Startup", Constants.StartupTileGUID},
            {"Remote Backup", Constants.RemoteBackupTileGUID},
            {"Tickets", Constants.TicketsTileGUID},
            {"Monitors", Constants.MonitorsTileGUID},
            {"Scripts", Constants.ScriptsTileGUID},
            {"Effective Policy", Constants.EffectivePolicyTileGUID},
            {"Self Collection", Constants.SelfCollectionTileGUID},
            {"Detected Roles", Constants.RolesTileGUID}
        }

#End Region

#Region " Constructors "

        ''' <summary>
        ''' ActivityId starts at 0 and _startTime is stamped before InitializeComponent, so the
        ''' render time logged in ContentRendered includes building the XAML tree.
        ''' </summary>
        Public Sub New()
            ActivityId = 0
            _startTime = DateTime.Now

            ' This call is required by the designer.
            InitializeComponent()
        End Sub

        ''' <summary>
        ''' Gate with one slot. The parameterized constructor takes it and ContentRendered gives it
        ''' back after the initial load, so public API calls made before then wait on WaitAsync.
        ''' </summary>
        Private _loadLock As New SemaphoreSlim(1)
        Public Sub New(computerId As Integer, unitOfWorkFactory As IUnitOfWorkFactory)
            ActivityId = 0
            _startTime = DateTime.Now

            ' This call is required by the designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            _windowNumber += 1
            ' Kept for ContentRendered, which creates the view model with these values only after
            ' the window has rendered.
            _unitOfWorkFactory = unitOfWorkFactory
            _computerId = computerId
            ' Takes the only slot without waiting, since the semaphore starts with a count of 1.
            ' It is released in the Finally of ContentRendered, whether the load succeeds or
            ' fails.
            _loadLock.Wait()

            ' May switch the window to maximized before it is shown, based on the state saved when
            ' the last screen closed.
            ReadWindowStateFromRegistry()
        End Sub

#End Region

#Region " Fields/Properties "

        ''' <summary>
        ''' Passed unchanged to the ComputerScreenViewModel built in ContentRendered.
        ''' </summary>
        Private _unitOfWorkFactory As IUnitOfWorkFactory


        ''' <summary>
        ''' Dependency property so XAML can bind to it. ShowDetailsCommand sets it to True, and
        ''' nothing in this class sets it back to False.
        ''' </summary>
        Public Shared ReadOnly IsShowDetailsOpenProperty As DependencyProperty = _
            DependencyProperty.Register("IsShowDetailsOpen", GetType(Boolean), GetType(ComputerScreenView))

        Public Property IsShowDetailsOpen As Boolean
            Get
                Return DirectCast(GetValue(IsShowDetailsOpenProperty), Boolean)
            End Get
            Set(value As Boolean)
                SetValue(IsShowDetailsOpenProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Converts a shortcut tree into context menu items by calling itself for each child. An
        ''' item that is a command gets a wrapped command, an item that is a group gets children,
        ''' and one item can be both. The lambda refers to its own field, which already holds the
        ''' lambda by the time it runs.
        ''' </summary>
        Private shortcutItemToContextMenuItem As _
            Func(Of IShortcutItem, ContextMenuItem) = _
                Function(s As IShortcutItem) As ContextMenuItem
                    '' if this is a command, give it a command. otherwise, make it a submenu
                    Dim rtn = New ContextMenuItem(
                        s.Text,
                        If(TypeOf s Is IShortcutCommand, ShortcutCommandToGoodCommand(CType(s, IShortcutCommand)), Nothing),
                        Nothing, False)

                    '' if this is a group, give it children.
                    If TypeOf s Is IShortcutCommandGroup Then
                        ' Children are added depth first, so a nested group produces a nested
                        ' submenu with the same order as the shortcut tree.
                        For Each child In CType(s, IShortcutCommandGroup).Children
                            rtn.Children.Add(shortcutItemToContextMenuItem(child), False)
                        Next
                    End If

                    Return rtn
                End Function

        ''' <summary>
        ''' Wraps the shortcut's Execute and CanExecute in a new RelayCommand so the menu item
        ''' invokes the plugin command through both delegates.
        ''' </summary>
        Private Function ShortcutCommandToGoodCommand(command As IShortcutCommand) As RelayCommand
            Return New RelayCommand(AddressOf command.Command.Execute, AddressOf command.Command.CanExecute)
        End Function

#Region " IconButtonDispatchCommand "
        ''' <summary>
        ''' Single command shared by every icon button. The button passes itself as the parameter
        ''' and IconButtonDispatchAction branches on which button it is.
        ''' </summary>
        Private _iconButtonDispatchCommand As ICommand = New RelayCommand(AddressOf IconButtonDispatchAction)
        ''' <summary>
        ''' Shows the appropriate menu based on the button's contents, or opens the chat window
        ''' </summary>
        Public ReadOnly Property IconButtonDispatchCommand As ICommand
            Get
                Return _iconButtonDispatchCommand
            End Get
        End Property

        ''' <summary>
        ''' The parameter must be a FrameworkElement, because the cast throws otherwise. The chat
        ''' button opens chat, the three menu buttons open a menu built for them, and any other
        ''' button runs its action item's ClickCommand.
        ''' </summary>
        Private Sub IconButtonDispatchAction(param As Object)
            Dim sender = CType(param, FrameworkElement)
            ' Only these three buttons get a pop-up menu. Every menu opened here is disposed item
            ' by item in ActionItemContextMenu_Closed.
            Dim menuButtons As IEnumerable(Of FrameworkElement) = {ScreenshotButton, ToolsButton, PluginsButton}

            If sender Is ChatButton Then
                ViewModel.OpenChatCommand.Execute(Nothing)
            ElseIf menuButtons.Contains(sender) Then
                ' The menu opens above the button (PlacementMode.Top) and uses PlacePopup for its
                ' position.
                Dim m = CreateEmptyButtonMenu(sender)
                ' The menu is created each time it opens, so its items are disposed when it closes
                ' instead of being reused.
                AddHandler m.Closed, AddressOf ActionItemContextMenu_Closed
                If sender Is ScreenshotButton Then
                    m.ItemsSource = ContextMenuHelper.Sanitize(
                        New IxbeDor.Interfaces.IContextMenuItem() {
                            New ContextMenuItem("Browse Screenshots", ViewModel.OpenScreenshotsCommand, Nothing, False),
                            New ContextMenuItem("Request a Screenshot", ViewModel.ContextMenuHelper.RequestScreenshotCommand, Nothing, False)
                        })
                ElseIf sender Is ToolsButton Then
                    m.ItemsSource = ContextMenuHelper.Sanitize(New IxbeDor.Interfaces.IContextMenuItem() {
                            New ContextMenuItem("File Explorer", ViewModel.ContextMenuHelper.OpenFileExporerCommand, Nothing, False),
                            New ContextMenuItem("Registry Editor", ViewModel.ContextMenuHelper.OpenRegistryEditorCommand, Nothing, False),
                            New ContextMenuItem("Command Prompt", ViewModel.OpenCommandPromptCommand, Nothing, False),
                            New ContextMenuItem("Telnet Session", ViewModel.OpenTelnetCommand, Nothing, False),
                            New ContextMenuItem("Show History", ViewModel.ShowComputerHistoryCommand, Nothing, False)
                        })
                ElseIf sender Is PluginsButton Then

                    ' Plugin menus are built from the view model's current PluginShortcuts every
                    ' time, so shortcuts added or removed since the last opening appear without
                    ' further work.
                    m.ItemsSource = (From s In ViewModel.PluginShortcuts
                                     Select shortcutItemToContextMenuItem(s)).ToList()

                End If
                ' Opening is the last step, after ItemsSource is set, so the menu is measured with
                ' all of its items.
                m.IsOpen = True
            Else
                ' Buttons whose DataContext is not an action item view model do nothing, and a
                ' Nothing ClickCommand is skipped.
                If TypeOf sender.DataContext Is IActionItemViewModel Then
                    Dim avm = CType(sender.DataContext, IActionItemViewModel)
                    If avm.ClickCommand IsNot Nothing Then avm.ClickCommand.Execute(Nothing)
                End If
            End If
        End Sub

        ''' <summary>
        ''' A right-click on a plugin icon opens a menu of its shortcut items. If ShortcutItems is
        ''' Nothing, no menu is shown.
        ''' </summary>
        Private Sub PluginIconButton_MouseRightButtonUp(sender As Object, e As MouseButtonEventArgs)
            Dim button = CType(sender, Button)
            If TypeOf button.DataContext Is IActionItemViewModel Then


                Dim avm = CType(button.DataContext, IActionItemViewModel)

                ' An empty but non-Nothing list still opens a menu, which has no items.
                If avm.ShortcutItems IsNot Nothing Then
                    Dim cm = CreateEmptyButtonMenu(button)
                    AddHandler cm.Closed, AddressOf ActionItemContextMenu_Closed
                    ' The menu uses the same recursive converter as the Plugins button, so nested
                    ' groups become submenus here too.
                    cm.ItemsSource = (From s In avm.ShortcutItems
                                      Select shortcutItemToContextMenuItem(s)).ToList()

                    cm.IsOpen = True
                End If


            End If
        End Sub

        ''' <summary>
        ''' Runs when a button menu closes. It disposes every ContextMenuItem it created, children
        ''' first and then parent, so the wrapped RelayCommands and child items are released along
        ''' with the menu.
        ''' </summary>
        Private Sub ActionItemContextMenu_Closed(sender As Object, e As EventArgs)
            Dim cm = CType(sender, ContextMenu)

            ' Recursive local delegate. For a group with one child that itself has two children,
            ' the two grandchildren are disposed first, then the child, then the group.
            Dim disposeChildren As Action(Of ContextMenuItem) =
                        Sub(c As ContextMenuItem)
                            For Each child As ContextMenuItem In c.Children
                                disposeChildren(child)
                            Next
                            c.Dispose()
                        End Sub
            ' Each item in ItemsSource must be a ContextMenuItem, which is true of every menu
            ' built in this class.
            For Each item As ContextMenuItem In cm.ItemsSource
                disposeChildren(item)
            Next

        End Sub
#End Region

#Region " ChangeOrientationCommand "
        ''' <summary>
        ''' Command bound in XAML that switches the window between portrait and landscape minimum
        ''' sizes.
        ''' </summary>
        Private _changeOrientationCommand As ICommand = New RelayCommand(AddressOf ChangeOrientationAction)
        ''' <summary>
        ''' Toggles the screen orientation between landscape and portrait.
        ''' </summary>
        Public ReadOnly Property ChangeOrientationCommand As ICommand
            Get
                Return _changeOrientationCommand
            End Get
        End Property

        ''' <summary>
        ''' The first call makes the window portrait (720 by 1280), the second makes it landscape
        ''' (1280 by 720), and later calls keep alternating. Width and Height are set to the new
        ''' minimums so the window resizes immediately.
        ''' </summary>
        Private Sub ChangeOrientationAction(param As Object)
            ' A Static local in an instance method keeps its value between calls on the same
            ' window, so each window keeps its own orientation.
            Static IsPortraitMode As Boolean = True
            If IsPortraitMode Then
                MinWidth = 720
                MinHeight = 1280

            Else
                MinWidth = 1280
                MinHeight = 720
            End If
            ' Flipped after the sizes are set, so the next call applies the other orientation.
            IsPortraitMode = Not IsPortraitMode
            Width = MinWidth
            Height = MinHeight
        End Sub
#End Region

#Region " ShowDetailsCommand "
        ''' <summary>
        ''' Command that opens the details panel by setting IsShowDetailsOpen.
        ''' </summary>
        Private _showDetailsCommand As ICommand = New RelayCommand(AddressOf ShowDetailsAction)
        Public ReadOnly Property ShowDetailsCommand As ICommand
            Get
                Return _showDetailsCommand
            End Get
        End Property

        ''' <summary>
        ''' Only opens the panel. Closing it is left to whatever is bound to IsShowDetailsOpen.
        ''' </summary>
        Private Sub ShowDetailsAction(param As Object)
            IsShowDetailsOpen = True
        End Sub
#End Region

        ''' <summary>
        ''' Returns Nothing until ContentRendered sets the DataContext, and again after Closing
        ''' clears it. Handlers that dereference it assume the window is loaded.
        ''' </summary>
        Public ReadOnly Property ViewModel As ComputerScreenViewModel
            Get
                Return TryCast(DataContext, ComputerScreenViewModel)
            End Get
        End Property

        ''' <summary>
        ''' Set by the constructor, then replaced whenever GeneralComputerInfo changes, so it
        ''' follows context changes made in the view model.
        ''' </summary>
        Private _computerId As Integer
        Public ReadOnly Property ComputerId As Integer
            Get
                Return _computerId
            End Get
        End Property

        ''' <summary>
        ''' Setting this rewrites the title, which then ends with "(Primary)" when the value is
        ''' True.
        ''' </summary>
        Private _isMasterScreen As Boolean
        Public Property IsMasterScreen As Boolean
            Get
                Return _isMasterScreen
            End Get
            Set(value As Boolean)
                _isMasterScreen = value
                UpdateTitle()
            End Set
        End Property

        ''' <summary>
        ''' Shared so XAML and the workspace menu can use the same PlacePopup positioning as the
        ''' button menus.
        ''' </summary>
        Public Shared ReadOnly Property CustomPopupPlacementCallback As CustomPopupPlacementCallback
            Get
                Return AddressOf PlacePopup
            End Get
        End Property

        ''' <summary>
        ''' Key under which IndicatorService records this window's load activity. It is logged on
        ''' load and flushed on close.
        ''' </summary>
        Private _ActivityId As Long

        Public Property ActivityId As Long
            Get
                Return _ActivityId
            End Get
            Set(value As Long)
                _ActivityId = value
            End Set
        End Property

        ''' <summary>
        ''' Time of construction. ContentRendered subtracts it to compute the render time.
        ''' </summary>
        Private ReadOnly _startTime As DateTime
        ''' <summary>
        ''' Shared count of screens built with the parameterized constructor. It appears in the
        ''' load-time log line.
        ''' </summary>
        Private Shared _windowNumber As Integer = 0

#End Region

#Region " Methods "

#Region " View Lifecycle Methods "

        ''' <summary>
        ''' Builds the view model and loads it after the first render, so the window appears before
        ''' data is fetched. It logs render and load times and always returns the load lock in
        ''' Finally.
        ''' </summary>
        Private Async Sub ComputerScreenView_ContentRendered(sender As Object, e As EventArgs) Handles Me.ContentRendered
            Try
                Dim contentRenderedTime As DateTime = DateTime.Now

                '' create the vm and initialize it asynchronously
                Dim vm As New ComputerScreenViewModel(_computerId, _unitOfWorkFactory)
                ' The Using expression is evaluated before DataContext is replaced, so it captures
                ' any previous view model and disposes it once the new one is installed.
                ' DummyDisposable is used when there is none.
                Using If(CType(ViewModel, IDisposable), New DummyDisposable())
                    DataContext = vm
                End Using
                ' ViewModel now returns the new vm, because the DataContext assignment above has
                ' already taken effect.
                Await ViewModel.InitialLoadAsync()
                Dim loadCompleteTime As DateTime = DateTime.Now

                '' Perf tracent (drops to file log)
                Dim renderTime = (contentRenderedTime - _startTime).TotalSeconds
                ' Example: constructed at 10.0s, rendered at 10.8s and loaded at 12.3s gives a
                ' render time of 0.8s and a load time of 1.5s.
                Dim loadTime = (loadCompleteTime - contentRenderedTime).TotalSeconds

                ' Logs the shared window count rather than a number stored for this window.
                g_Logger.LogInformational(String.Format("Computer screen #{0}: Render time {1}s. Load time {2}s.", _windowNumber, renderTime, loadTime))

                ' Records completion of the load activity keyed by ActivityId and tagged with the
                ' computer id.
                IndicatorService.LogEntry(Me.ActivityId, IndicatorService.Activities.ComputerScreenLoad, IndicatorService.ActivitySequence.LoadComplete, Me.ComputerId.ToString)
            Catch ex As DataServiceQueryException
                g_Logger.LogError("OData error")
            Catch ex As Exception
                g_Logger.LogException(ex)
            Finally
                ' Releasing here, even after an exception, lets the waiting Activate and
                ' MaximizeTile calls go ahead.
                Me._loadLock.Release()
            End Try
        End Sub

        ''' <summary>
        ''' Moves the PropertyChanged subscription from the old DataContext to the new one, so only
        ''' the current view model drives ViewModel_PropertyChanged.
        ''' </summary>
        Private Sub ComputerScreenView_DataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles Me.DataContextChanged
            If e.OldValue IsNot Nothing AndAlso TypeOf e.OldValue Is INotifyPropertyChanged Then
                RemoveHandler CType(e.OldValue, INotifyPropertyChanged).PropertyChanged, AddressOf ViewModel_PropertyChanged
            End If
            ' Removing the handler before adding it means a view model that is set again keeps
            ' exactly one subscription instead of two.
            If e.NewValue IsNot Nothing AndAlso TypeOf e.NewValue Is INotifyPropertyChanged Then
                RemoveHandler CType(e.NewValue, INotifyPropertyChanged).PropertyChanged, AddressOf ViewModel_PropertyChanged
                AddHandler CType(e.NewValue, INotifyPropertyChanged).PropertyChanged, AddressOf ViewModel_PropertyChanged
            End If
        End Sub

        ''' <summary>
        ''' Async Sub so the MaximizedTile case can yield for a render pass. Each case reacts to one
        ''' view model property, and all other property names are ignored.
        ''' </summary>
        Private Async Sub ViewModel_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            Select Case e.PropertyName
                ' Refreshes everything that depends on the loaded computer. A Nothing value leaves
                ' the previous title and contacts in place.
                Case "GeneralComputerInfo"
                    If ViewModel.GeneralComputerInfo Is Nothing Then Exit Sub
                    ' Keeps ComputerId in step with the view model after a context change, so
                    ' later calls report the computer currently shown.
                    _computerId = ViewModel.GeneralComputerInfo.ComputerId
                    UpdateTitle()

                    ' Silent stays True while the dropdown is rebuilt and the stored contact is
                    ' selected, and is cleared only afterwards.
                    ComputerDetails.Silent = True
                    ComputerDetails.ContactDropdown.Items.Clear()
                    For Each contact In ViewModel.GeneralComputerInfo.Contacts
                        ComputerDetails.ContactDropdown.Items.Add(contact)
                    Next
                    ' Selects the first contact whose ContactID equals the computer's contact id.
                    ' If none matches, the cleared dropdown keeps no selection, which
                    ' ComputerDetails_ContactSelectionChanged ignores.
                    For i = 0 To ViewModel.GeneralComputerInfo.Contacts.Count - 1
                        If ViewModel.GeneralComputerInfo.Contacts(i).ContactID = ViewModel.GeneralComputerInfo.ComputerContactId Then
                            ComputerDetails.ContactDropdown.SelectedIndex = i
                            Exit For
                        End If
                    Next
                    ComputerDetails.Silent = False
                ' Shows a legacy Windows Forms plugin tile maximized by hosting its TabPage inside
                ' a new TabControl in a WindowsFormsHost.
                Case "MaximizedLegacyPluginTile"
                    ' Any previous host is torn down first, so only one legacy tile is hosted at a
                    ' time. When the property becomes Nothing, only the teardown happens.
                    KillWindowsFormsHost()

                    If ViewModel.MaximizedLegacyPluginTile Is Nothing Then Exit Sub
                    ' The maximized legacy tile must be a LegacyPluginDataTileViewModel, because
                    ' the cast throws otherwise. A tile without a TabPage shows nothing.
                    Dim tab = CType(ViewModel.MaximizedLegacyPluginTile, LegacyPluginDataTileViewModel).TabPage
                    If tab Is Nothing Then Exit Sub
                    ' A new TabControl is created for each maximize. KillWindowsFormsHost removes
                    ' the page before disposing the control so the page survives.
                    Dim tab_control As New System.Windows.Forms.TabControl
                    tab_control.TabPages.Add(tab)
                    MaximizedLegacyPluginTileContainer.Children.Clear()
                    MaximizedLegacyPluginTileContainer.Children.Add(New WindowsFormsHost() With {.Child = tab_control})

                ' Rebinds the maximized tile's container. Old grid and container bindings are cut
                ' before the new tile is attached.
                Case "MaximizedTile"

                    ' Cuts the grid bindings recorded for the previous tile, so its grids stop
                    ' pushing selection and items into the old view model.
                    KillGridBindings()
                    BindingOperations.ClearAllBindings(MaximizedTileListItem)
                    If ViewModel.MaximizedTile Is Nothing Then
                        Exit Sub
                    Else
                        ' Yields for a render pass before the new DataContext is bound. Clearing
                        ' to Nothing exits without binding.
                        Await AsyncHelpers.RenderAsync()
                    End If
                    ' Binds the container's DataContext to the tile object captured at this
                    ' moment, not to a path on the view model.
                    BindingOperations.SetBinding(MaximizedTileListItem, DataContextProperty, New Binding() With {.Source = ViewModel.MaximizedTile})


            End Select
        End Sub

#End Region

#Region " ViewModel Gesture Forwarding Methods "
        ''' <summary>
        ''' Preview events tunnel from the window down, so marking the event handled here keeps
        ''' clicks from reaching any control while the overlay is shown.
        ''' </summary>
        Private Sub ComputerScreenView_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles Me.PreviewMouseDown
            If ViewModel.IsOverlayVisible Then
                e.Handled = True
            End If
        End Sub

        ''' <summary>
        ''' Escape closes an open search menu. Otherwise, typing on a background element opens the
        ''' search menu or returns to the workspace.
        ''' </summary>
        Private Sub ComputerScreenView_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
            ' This branch takes precedence, so Escape with the search menu open never also reverts
            ' the workspace.
            If e.Key = Key.Escape AndAlso ViewModel.IsSearchMenuOpen Then
                ViewModel.IsSearchMenuOpen = False
            Else
                ' Static, so the type list is built once and reused. Key presses from inputs such
                ' as text boxes fall outside these types and keep their normal behavior.
                Static passThroughControlTypes As IEnumerable(Of Type) = New Type() {GetType(Grid), GetType(Border), GetType(ScrollViewer), GetType(ComputerScreenView)}
                ' IsAssignableFrom also accepts subclasses of these types, so a control derived
                ' from Grid also passes.
                If passThroughControlTypes.Any(Function(t) t.IsAssignableFrom(e.OriginalSource.GetType)) Then
                    If (e.Key >= Key.A AndAlso e.Key <= Key.Z) OrElse ((e.Key >= Key.D0 AndAlso e.Key <= Key.D9) OrElse (e.Key >= Key.NumPad0 AndAlso e.Key <= Key.NumPad9)) Then
                        ViewModel.IsSearchMenuOpen = True
                    ElseIf e.Key = Key.Escape Then
                        ' Escape with no search menu open, pressed on a background element,
                        ' returns the screen to its workspace view.
                        ViewModel.RevertToWorkspace()
                    End If
                End If
            End If
        End Sub
#End Region

        ''' <summary>
        ''' Checks for pending changes before closing. If the close goes ahead, it detaches handlers
        ''' and bindings before disposing the view model so no callback reaches a disposed object.
        ''' </summary>
        Private Sub ComputerScreenView_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
            ' cleanup the VM
            IndicatorService.Flush(Me.ActivityId)
            If ViewModel IsNot Nothing Then
                ' False means changes are pending and not confirmed, so the close is cancelled and
                ' nothing is torn down.
                If Not ViewModel.PassThroughPendingChanges() Then
                    '' there are pending changes and the user hasn't indicated to go ahead
                    e.Cancel = True
                    Exit Sub
                End If
                ' Detached before disposal and before DataContext is cleared, so the
                ' DataContextChanged that follows does not run ViewModel_PropertyChanged against a
                ' disposed view model.
                RemoveHandler ViewModel.PropertyChanged, AddressOf ViewModel_PropertyChanged
                If _notificationStoryboard IsNot Nothing Then
                    RemoveHandler _notificationStoryboard.Completed, AddressOf NotificationAnimation_Completed
                End If
                BindingOperations.ClearAllBindings(SearchMenuPopup)
                BindingOperations.ClearAllBindings(SearchMenu)
                KillGridBindings()
                ViewModel.Dispose()
                DataContext = Nothing

                KillWindowsFormsHost()

                MaximizedLegacyPluginTileContainer.Children.Clear()

                ' Saves the state only when a view model was present, so a window closed before
                ' loading finished does not overwrite the saved state.
                WriteWindowStateToRegistry()
            End If
        End Sub

        ''' <summary>
        ''' Right-clicking a workspace button opens that workspace's own MenuItems below the button.
        ''' The sender's DataContext must be an IWorkspace.
        ''' </summary>
        Private Sub WorkspaceButton_MouseRightButtonUp(sender As Object, e As MouseButtonEventArgs)
            Dim ws = CType(CType(sender, FrameworkElement).DataContext, IWorkspace)

            Dim m As New ContextMenu With {
                    .PlacementTarget = CType(sender, UIElement),
                    .Placement = PlacementMode.Bottom,
                    .CustomPopupPlacementCallback = CustomPopupPlacementCallback,
                    .ItemsSource = ws.MenuItems
                    }
            m.IsOpen = True
        End Sub

        Private _notificationStoryboard As Storyboard
        ''' <summary>
        ''' A non-Nothing DataContext on the notification element starts the notification animation.
        ''' The storyboard is fetched from TopRow's resources the first time and reused after that.
        ''' </summary>
        Private Sub Notification_DataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs)
            If e.NewValue IsNot Nothing Then
                ' Completed is attached only once, when the storyboard is first fetched, so each
                ' animation leads to one NotificationAnimation_Completed call.
                If _notificationStoryboard Is Nothing Then
                    _notificationStoryboard = CType(TopRow.Resources("NotificationAnimation"), Storyboard)
                    AddHandler _notificationStoryboard.Completed, AddressOf NotificationAnimation_Completed
                End If
                _notificationStoryboard.Begin()
            End If
        End Sub

        ''' <summary>
        ''' After a notification has played, it is moved to the front of the Notifications history
        ''' and the next queued notification becomes current.
        ''' </summary>
        Private Sub NotificationAnimation_Completed(sender As Object, e As EventArgs)
            ' Inserting at index 0 keeps the history newest first.
            ViewModel.Notifications.Insert(0, ViewModel.CurrentNotification)

            ' Dequeuing makes the next notification current and counts it as viewed. With an empty
            ' queue, the current notification becomes Nothing, and a Nothing DataContext does not
            ' restart the animation.
            If ViewModel.NotificationQueue.Count > 0 Then
                ViewModel.CurrentNotification = ViewModel.NotificationQueue.Dequeue()
                ViewModel.UnviewedNotificationsCount -= 1
            Else
                ViewModel.CurrentNotification = Nothing
            End If

        End Sub

        ''' <summary>
        ''' An index of -1 comes from clearing the selection and is not sent, so the view model
        ''' keeps its last chosen user.
        ''' </summary>
        Private Sub UserDropdown_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
            If UserDropdown.SelectedIndex <> -1 Then
                ViewModel.SelectedUserIndex = UserDropdown.SelectedIndex
            End If
        End Sub
        ''' <summary>
        ''' A right-click on the redirectors button shows tunnel information instead of a menu.
        ''' </summary>
        Private Sub RedirectorsButton_MouseRightButtonUp(sender As Object, e As MouseButtonEventArgs)
            ViewModel.ShowTunnelInfoCommand.Execute(Nothing)
        End Sub

        ''' <summary>
        ''' Scroll viewer inside NormalTileCorral, found on first use. It stores the start point and
        ''' offset of a click-drag pan.
        ''' </summary>
        Private _tileScroller As ScrollViewer
        Private _scrollStartPoint As Point
        Private _scrollStartOffset As Point

        ''' <summary>
        ''' Starts a click-drag pan by recording the mouse position and the current offsets, then
        ''' captures the mouse so moves outside the list still reach TileArea_MouseMove.
        ''' </summary>
        Private Sub TileArea_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs)
            ' Assumes the first visual child of NormalTileCorral is its ScrollViewer, which exists
            ' once the list has been templated.
            If _tileScroller Is Nothing Then _tileScroller = CType(VisualTreeHelper.GetChild(NormalTileCorral, 0), ScrollViewer)
            If _tileScroller.IsMouseOver Then
                _scrollStartPoint = e.GetPosition(NormalTileCorral)
                _scrollStartOffset.X = _tileScroller.HorizontalOffset
                _scrollStartOffset.Y = _tileScroller.VerticalOffset
                NormalTileCorral.CaptureMouse()
            End If
        End Sub
        ''' <summary>
        ''' Pans horizontally while the mouse is captured, keeping the content under the pointer.
        ''' </summary>
        Private Sub TileArea_MouseMove(sender As Object, e As MouseEventArgs)
            If NormalTileCorral.IsMouseCaptured Then
                Dim currentPoint = e.GetPosition(NormalTileCorral)
                ' Moves left of the list's own origin are ignored for the whole move.
                If currentPoint.X < 0 Then Exit Sub
                ' Both branches give start minus current. Example: start X 100, offset 50, pointer
                ' at 160 gives a delta of -60 and a target of -10, which the ScrollViewer clamps
                ' to 0. A pointer at 40 gives +60 and an offset of 110.
                Dim delta As New Point(
                    If(currentPoint.X > _scrollStartPoint.X, -(currentPoint.X - _scrollStartPoint.X), (_scrollStartPoint.X - currentPoint.X)),
                    If(currentPoint.Y > _scrollStartPoint.Y, -(currentPoint.Y - _scrollStartPoint.Y), (_scrollStartPoint.Y - currentPoint.Y))
                    )
                ' Only the horizontal offset is applied, because the tile area scrolls sideways.
                _tileScroller.ScrollToHorizontalOffset(_scrollStartOffset.X + delta.X)
            End If
        End Sub
        Private Sub TileArea_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs)
            If NormalTileCorral.IsMouseCaptured Then
                NormalTileCorral.ReleaseMouseCapture()
            End If
        End Sub
        ''' <summary>
        ''' Turns vertical wheel movement into horizontal scrolling of the tile strip.
        ''' </summary>
        Private Sub ScrollViewer_MouseWheel(sender As Object, e As MouseWheelEventArgs)
            If _tileScroller Is Nothing Then _tileScroller = CType(VisualTreeHelper.GetChild(NormalTileCorral, 0), ScrollViewer)
            ' One notch up (Delta +120) moves the offset 120 units left, and one notch down moves
            ' it right.
            _tileScroller.ScrollToHorizontalOffset(_tileScroller.HorizontalOffset - e.Delta)
        End Sub

        ''' <summary>
        ''' While a tile is dragged, marks the tile under the pointer as the only current drop
        ''' target.
        ''' </summary>
        Private Sub DataTile_DragEnter(sender As Object, e As DragEventArgs)
            Dim context = DirectCast(CType(sender, FrameworkElement).DataContext, IComputerScreenDataTileViewModel)
            For Each ltViewModel In GetLTTiles()
                ltViewModel.IsCurrentDropTarget = ltViewModel Is context
            Next
        End Sub

#Region " UI Helper Methods "

        ''' <summary>
        ''' Removes the hosted legacy plugin tab. The TabPage is detached before the TabControl is
        ''' disposed, because disposing a Windows Forms control also disposes its child controls,
        ''' and the page belongs to the tile view model.
        ''' </summary>
        Private Sub KillWindowsFormsHost()
            Dim wfHostEnum = MaximizedLegacyPluginTileContainer.Children.OfType(Of WindowsFormsHost)()
            Dim wfHost = wfHostEnum.FirstOrDefault
            If wfHost IsNot Nothing Then
                Dim tabControl = TryCast(wfHost.Child, System.Windows.Forms.TabControl)
                If tabControl IsNot Nothing Then
                    ' Clearing TabPages detaches the page so it is not disposed with the control
                    ' and can be hosted again later.
                    tabControl.TabPages.Clear()
                    tabControl.Dispose()
                End If
                wfHost.Dispose()
                MaximizedLegacyPluginTileContainer.Children.Clear()
            End If
        End Sub
        ''' <summary>
        ''' Cuts the bindings of the grids recorded in MaximizedTileListItem.Tag by replacing them
        ''' with a OneWay binding to no source, so the grids stop reading from and writing to the
        ''' tile being replaced.
        ''' </summary>
        Private Sub KillGridBindings()
            ' The Tag holds a list of grid objects for the current maximized tile. Without that
            ' list there is nothing to unbind.
            Dim itms = TryCast(MaximizedTileListItem.Tag, List(Of DependencyObject))
            If itms Is Nothing Then Exit Sub
            ' One binding object serves every target. Because it is OneWay with no source, no
            ' value flows back to the view model.
            Dim killBind = New Binding() With {.Mode = BindingMode.OneWay, .Source = Nothing}
            For Each itm In itms
                Dim dgView As TableView = TryCast(itm, TableView)
                Dim dgControl As GridControl = TryCast(itm, GridControl)
                If dgView IsNot Nothing Then
                    BindingOperations.SetBinding(dgView, DataViewBase.SelectedRowsSourceProperty, killBind)
                ElseIf dgControl IsNot Nothing Then
                    BindingOperations.SetBinding(dgControl, DataControlBase.SelectedItemProperty, killBind)
                    BindingOperations.SetBinding(dgControl, DataControlBase.SelectedItemsProperty, killBind)
                    BindingOperations.SetBinding(dgControl, DataControlBase.ItemsSourceProperty, killBind)
                    BindingOperations.SetBinding(dgControl, ServerModeGridHelper.SelectedItemProperty, killBind)
                    BindingOperations.SetBinding(dgControl, ServerModeGridHelper.SelectedItemsProperty, killBind)
                End If
            Next

            ' The list is emptied so a later call does not unbind grids that are already gone.
            itms.Clear()
        End Sub
        ''' <summary>
        ''' Tiles in the current set that take part in drag and drop. Other tile view models are
        ''' skipped by OfType.
        ''' </summary>
        Private Function GetLTTiles() As IEnumerable(Of IComputerScreenDataTileViewModel)
            Return ViewModel.CurrentDataTileViewModels.OfType(Of IComputerScreenDataTileViewModel)()
        End Function
        ''' <summary>
        ''' Creates an unfilled menu anchored above the given element. Callers set ItemsSource and
        ''' then open it.
        ''' </summary>
        Private Function CreateEmptyButtonMenu(button As UIElement) As ContextMenu
            Dim m As New ContextMenu With {
                .Placement = PlacementMode.Top,
                .PlacementTarget = button,
                .CustomPopupPlacementCallback = AddressOf PlacePopup
            }
            Return m
        End Function

        ''' <summary>
        ''' Returns two candidate placements, both at the target's top-left corner. WPF tries them
        ''' in order, so the vertical one is preferred and the horizontal one is used when it does
        ''' not fit.
        ''' </summary>
        Private Shared Function PlacePopup(popupSize As Size, targetSize As Size, offset As Point) As CustomPopupPlacement()
            ' A rectangle is defined by its top-left corner, and its size.
            Dim vert As New CustomPopupPlacement(New Point(0, 0), PopupPrimaryAxis.Vertical)

            ' A rectangle is defined by its top-left corner, and its size.
            Dim horiz As New CustomPopupPlacement(New Point(0, 0), PopupPrimaryAxis.Horizontal)

            ' Create array of two custom placements. Return the array.
            Dim ttArr(1) As CustomPopupPlacement
            ' Order matters: index 0 is tried first.
            ttArr(0) = vert
            ttArr(1) = horiz
            Return ttArr
        End Function

        ''' <summary>
        ''' Builds the title from the loaded computer info, and does nothing until both the view
        ''' model and its GeneralComputerInfo exist.
        ''' </summary>
        Private Sub UpdateTitle()
            If ViewModel IsNot Nothing AndAlso ViewModel.GeneralComputerInfo IsNot Nothing Then
                ' Example: client "C1", location "HQ", no FriendlyName, name "PC-7", id 42, phone
                ' "123" on the primary screen gives "C1/HQ/PC-7 (42) Phone: 123 (Primary)". Only a
                ' Nothing FriendlyName falls back to ComputerName.
                Me.Title = String.Format("{0}/{1}/{2} ({3}) {4} {5}", _
                    ViewModel.GeneralComputerInfo.ComputerClient, _
                    ViewModel.GeneralComputerInfo.ComputerLocation, _
                    If(ViewModel.GeneralComputerInfo.FriendlyName, ViewModel.GeneralComputerInfo.ComputerName), _
                    ViewModel.GeneralComputerInfo.ComputerId, _
                    If(Not String.IsNullOrEmpty(ViewModel.GeneralComputerInfo.ComputerPhoneNumber), _
                       String.Format("Phone: {0}", ViewModel.GeneralComputerInfo.ComputerPhoneNumber), _
                       String.Empty), _
                    If(IsMasterScreen, "(Primary)", String.Empty)
                )
            End If
        End Sub

        ''' <summary>
        ''' Restores only the maximized state. Any other stored value, or a missing value, leaves
        ''' the window state as built in XAML.
        ''' </summary>
        Private Sub ReadWindowStateFromRegistry()
            Try
                Using key = My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\EvvaLin\Client\ComputerScreenState", True)
                    ' A missing key means no state has been saved yet, so the default state is
                    ' kept.
                    If key Is Nothing Then Exit Sub

                    ' Get the window state
                    If Convert.ToInt32(key.GetValue("WindowState")) = 2 Then
                        ' A stored 2 is WindowState.Maximized as an integer, matching how
                        ' WriteWindowStateToRegistry casts the enum.
                        Me.WindowState = Windows.WindowState.Maximized
                    End If
                End Using
            Catch ex As Exception
                ' Don't raise an error if there is an issue reading the state in the registry. Just log the issue.
                modUtil.LogEvent("Error reading the state of the computer management screen from registry.  Message: " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Saves the window state as an integer under a subkey created if needed. Errors are logged
        ''' and never stop the window from closing.
        ''' </summary>
        Private Sub WriteWindowStateToRegistry()
            Try
                ' A minimized state is never saved, so the next window does not open minimized.
                ' The last Normal or Maximized value is kept.
                If Not Me.WindowState = Windows.WindowState.Minimized Then
                    ' Only save the state if we actually have a normalized window. Minimized windows should not be saved.
                    Using parentKey = My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\EvvaLin\Client", True)
                        Using key = parentKey.CreateSubKey("ComputerScreenState")
                            key.SetValue("WindowState", CType(Me.WindowState, Int32))
                        End Using
                    End Using
                End If
            Catch ex As Exception
                ' Don't raise an error if there is an issue writing the state to the registry. Just log the issue.
                modUtil.LogEvent("Error writing the state of the computer management screen to registry.  Message: " & ex.Message)
            End Try
        End Sub

#End Region

        ''' <summary>
        ''' Saves the newly chosen contact through the view model. The index argument is not used,
        ''' because the dropdown's own SelectedItem is read.
        ''' </summary>
        Private Async Sub ComputerDetails_ContactSelectionChanged(index As Integer)
            ' -1 happens while the dropdown is cleared and rebuilt, and it is not saved.
            If ComputerDetails.ContactDropdown.SelectedIndex = -1 Then Exit Sub
            Await ViewModel.UpdateContactAsync(CType(ComputerDetails.ContactDropdown.SelectedItem, ComputerContactViewModel))
        End Sub

        ''' <summary>
        ''' Starts a tile drag only when a tile is selected, the left button is down, no drag is
        ''' running, the custom workspace is active and a ListViewItem has focus.
        ''' </summary>
        Private Async Sub DataTile_MouseMove(sender As Object, e As MouseEventArgs)
            If NormalTileCorral.SelectedItem IsNot Nothing AndAlso e.LeftButton = MouseButtonState.Pressed AndAlso Not _isTileDragging AndAlso ViewModel.CurrentCustomWorkspace.IsActive AndAlso TypeOf FocusManager.GetFocusedElement(Me) Is ListViewItem Then
                ' The drag runs through the dispatcher. DoDragDrop blocks until the drop finishes,
                ' and the flags after it are reset only once that happens.
                Await Dispatcher.BeginInvoke(Sub()
                                                 _isTileDragging = True
                                                 CType(NormalTileCorral.SelectedItem, IComputerScreenDataTileViewModel).IsDragging = True
                                                 ' The selected tile view model itself is the drag
                                                 ' data, which DataTile_Drop reads back from the
                                                 ' first data format.
                                                 DragDrop.DoDragDrop(NormalTileCorral, NormalTileCorral.SelectedItem, DragDropEffects.Move)
                                                 For Each ltViewModel In GetLTTiles()
                                                     ltViewModel.IsCurrentDropTarget = False
                                                     ltViewModel.IsDragging = False
                                                 Next

                                                 _isTileDragging = False
                                             End Sub)
            End If
        End Sub

        ''' <summary>
        ''' Reorders tiles when one is dropped on another. The dragged tile moves to the index of
        ''' the tile it was dropped on.
        ''' </summary>
        Private Async Sub DataTile_Drop(sender As Object, e As DragEventArgs)
            Dim formats = e.Data.GetFormats
            Dim sourceTile As IDataTileViewModel = Nothing
            ' Only the first data format is read. Data that is not a tile view model, or a tile
            ' dropped on itself, is ignored.
            If formats.Any Then
                sourceTile = TryCast(e.Data.GetData(formats(0)), IDataTileViewModel)
                If sourceTile IsNot Nothing AndAlso sourceTile IsNot CType(sender, ListViewItem).DataContext Then


                    '' reorder
                    Dim oldIndex = ViewModel.CurrentDataTileViewModels.IndexOf(sourceTile)
                    ' Example: dragging the tile at index 4 onto the tile at index 1 calls
                    ' ReorderTilesAsync(4, 1).
                    Dim s As ListViewItem = CType(sender, ListViewItem)
                    Dim newIndex = ViewModel.CurrentDataTileViewModels.IndexOf(CType(s.DataContext, IDataTileViewModel))
                    ' The sender must be a ListViewItem, because the cast throws otherwise. Both
                    ' indices come from the current tile collection.
                    Await ViewModel.ReorderTilesAsync(oldIndex, newIndex)

                End If
            End If
        End Sub
#End Region

#Region " Public API Methods "
        ''' <summary>
        ''' Brings this window forward and switches it to the given computer, waiting for the
        ''' initial load first. Ids of zero or less return False without activating.
        ''' </summary>
        Public Overloads Async Function Activate(computerId As Integer) As Task(Of Boolean)
            Try
                Await _loadLock.WaitAsync

                ' Me.Activate with no arguments calls the base Window.Activate, whose result is
                ' returned.
                If computerId > 0 Then
                    ' activate the window
                    Dim activated = Me.Activate

                    ' change the context if necessary
                    ViewModel.ChangeContextCommand.Execute(computerId)
                    Return activated
                Else
                    Return False
                End If

            Finally
                _loadLock.Release()
            End Try
        End Function

        ''' <summary>
        ''' Maximizes the tile for a tile enum value after the load lock is free. Nothing clears the
        ''' maximized tile, and a value with no GUID mapping does nothing.
        ''' </summary>
        Public Async Sub MaximizeTile(value As Classes.Enums.DataTiles.ComputerScreenDataTile?)
            Try
                Await _loadLock.WaitAsync

                ' Setting MaximizedTile to Nothing returns the screen to the normal tile view
                ' through ViewModel_PropertyChanged.
                If Not value.HasValue Then
                    ViewModel.MaximizedTile = Nothing
                Else
                    ' Only enum values present in the GUID dictionary are maximized.
                    If Classes.Enums.DataTiles.DataTileEnumToGuidDict.ContainsKey(value.Value) Then
                        Await ViewModel.MaximizeTileByGuidAsync(Classes.Enums.DataTiles.DataTileEnumToGuidDict(value.Value))
                    End If
                End If

            Finally
                _loadLock.Release()
            End Try
        End Sub

        ''' <summary>
        ''' Clicking a normal tile maximizes it unless a tile is already maximized. Senders whose
        ''' DataContext is not a tile view model are ignored.
        ''' </summary>
        Private Async Sub NormalTileView_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs)


            ' don't switch to maxview if we are inMaxView.
            If Me.ViewModel.MaximizedTile Is Nothing Then
                ' assume the sender is a ComputerScreenTile
                Dim dataTile = TryCast(CType(sender, FrameworkElement).DataContext, IDataTileViewModel)
                If dataTile IsNot Nothing Then
                    Await ViewModel.MaximizeTileAsync(dataTile)
                End If
            End If

        End Sub

        ''' <summary>
        ''' Maximizes a tile by GUID after the load lock is free. A False result is logged with the
        ''' GUID and does not raise an error.
        ''' </summary>
        Public Async Sub MaximizeTile(value As Guid)
            Try
                Await _loadLock.WaitAsync

                Dim maximized = Await ViewModel.MaximizeTileByGuidAsync(value)
                If maximized = False Then
                    LogEvent(String.Format("ComputerScreenView: MaximizeTile(Guid): Couldn't maximize {0}", value))
                End If
            Finally
                _loadLock.Release()
            End Try
        End Sub

        ''' <summary>
        ''' Switches to the given computer, then maximizes the tile mapped from tabName. An unknown
        ''' tab name leaves only the context change.
        ''' </summary>
        Public Async Sub MaximizeTile(computerId As Integer, tabName As String)
            Try
                Await _loadLock.WaitAsync

                ' The context change finishes before the tile is looked up, so the tile is
                ' maximized for the new computer.
                Await ViewModel.ChangeContextAsync(computerId)
                ' The lookup ignores case through TabTileMappings' comparer. "Printers" and
                ' "Drives", for example, both open the hardware tile.
                If TabTileMappings.ContainsKey(tabName) Then Await ViewModel.MaximizeTileByGuidAsync(TabTileMappings(tabName))
            Finally
                _loadLock.Release()
            End Try
        End Sub

#End Region

    End Class

End Namespace
