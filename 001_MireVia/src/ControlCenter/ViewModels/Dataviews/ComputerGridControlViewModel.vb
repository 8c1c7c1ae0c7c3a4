' Drives the control-center grid of computers. It defines the columns, header combo buttons, row
' context menus and a Delete key binding, and loads rows through a REST-backed ComputersListSource
' wrapped in an EvvaLinListSource. RefreshAction replaces both sources; when the inner source
' reports its relevant keys, ListSource_RelevantKeysObtained fills in the filtered and total
' counts and ends loading. Messaging-service handlers react to changes in assets, scripts, cached
' permissions, plugins, clients, locations, computers and groups by starting one of two
' TimedAction objects: one rebuilds the menus and buttons, the other queues a refresh on the UI
' dispatcher. Commands act on the base class's shared Selection and Target.
Imports System.Windows.Input
Imports System.Windows
Imports EvvaLin.Data.Access
Imports EvvaLin.Interfaces.Localization
Imports EvvaLin.Models
Imports EvvaLin.Repositories.REST
Imports EvvaLin.Tasks
Imports IxbeDor.Classes
Imports IxbeDor.Controls.ComboButton.Classes
Imports IxbeDor.Controls.ComboButton.Interfaces
Imports IxbeDor.Controls.GridControl.Classes
Imports IxbeDor.Controls.GridControl.Enums
Imports IxbeDor.Interfaces
Imports MireVia.Commands.CustomCommands
Imports MireVia.ContextMenuService
Imports MireVia.ContextMenuService.Classes
Imports MireVia.ContextMenuService.Interfaces
Imports MireVia.ContextMenuService.Services
Imports MireVia.Interfaces
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Events.UIEvents.ControlCenter
Imports MireVia.MessagingService.Interfaces
Imports MireVia.ControlCenter.DAL.InfiniteScrolling
Imports MireVia.ControlCenter.Views.GridControls.ColumnViews
Imports MireVia.ComputerScreen.Classes
Imports MireVia.Interfaces.Localization
Imports MireVia.Classes
Imports Microsoft.OData.Client
Imports EvvaLinCommon.PermissionsManager
Imports MireVia.Commands
Imports MireVia.MessagingService.Events.UIEvents

Namespace ControlCenter.ViewModels.Dataviews
    ''' <summary>
    ''' Grid view model for ComputerModel rows; Target (type and key) picks which computers are
    ''' listed, and Selection feeds every command parameter.
    ''' </summary>
    Public Class ComputerGridControlViewModel
        Inherits BaseVolatileGridControlViewModel(Of ComputerModel)

        ''' <summary>
        ''' True until the first key-count callback finishes. RefreshAction registers one
        ''' opening-tracker task while it is set, and ListSource_RelevantKeysObtained completes that
        ''' task and clears the flag.
        ''' </summary>
        Private _firstRun As Boolean = True
        ''' <summary>
        ''' Used here only to build CustomCommandCommandWrapper items in AppendCustomCommands.
        ''' </summary>
        Private ReadOnly _dal As IControlCenterDAL
        ''' <summary>
        ''' Feeds the list sources, counts, group removal and the context-menu service. Several
        ''' paths DirectCast it to ControlCenterREST, so those paths need that concrete type.
        ''' </summary>
        Private ReadOnly _restDal As IControlCenterDAL
        ''' <summary>
        ''' Set while HandleGridItemsAddedEventMessage rewrites Selection, so a nested
        ''' grid-items-added message arriving during the rewrite is ignored.
        ''' </summary>
        Private _itemsUpdating As Boolean = False
        ''' <summary>
        ''' Runs ReloadButtonsAndContextMenus. It is started by the script, cache and plugin message
        ''' handlers.
        ''' </summary>
        Private _timedContextAndButtonReload As TimedAction
        ''' <summary>
        ''' Runs Refresh, which queues a base-class refresh. It is started by the retire and
        ''' object-change message handlers.
        ''' </summary>
        Private _timedRefresh As TimedAction
        ''' <summary>
        ''' Both services are the process-wide singleton instances, captured once per view model.
        ''' </summary>
        Private ReadOnly _localizationService As EvvaLin.Interfaces.Localization.ILocalizationService = MireVia.Localization.LocalizationService.Instance
        Private ReadOnly _messagingService As IMessagingService = MireVia.MessagingService.MessagingService.Instance
        Private ReadOnly Property LocalizationService As EvvaLin.Interfaces.Localization.ILocalizationService
            Get
                Return _localizationService
            End Get
        End Property

        Private ReadOnly Property MessageService As IMessagingService
            Get
                Return _messagingService
            End Get
        End Property

        ''' <summary>
        ''' Cached repository, filled on first access from the REST DAL.
        ''' </summary>
        Private _groupComputersRepo As GroupComputerRepository
        Private ReadOnly Property GroupComputersRepo As GroupComputerRepository
            Get
                If _groupComputersRepo Is Nothing Then
                    ' DirectCast raises InvalidCastException if the REST DAL is not a
                    ' ControlCenterREST.
                    _groupComputersRepo = DirectCast(_restDal, ControlCenterREST).GroupComputerRepository
                End If
                Return _groupComputersRepo
            End Get
        End Property

        ''' <summary>
        ''' Created in the constructor and used for the confirm and error dialogs of group removal.
        ''' </summary>
        Private ReadOnly _windowService As IxbeDor.Services.WindowService.Interfaces.IWindowService
        Public ReadOnly Property WindowService As IxbeDor.Services.WindowService.Interfaces.IWindowService
            Get
                Return _windowService
            End Get
        End Property

        ''' <summary>
        ''' Fixed identifier string for this view model.
        ''' </summary>
        Public ReadOnly Property FileName As String
            Get
                Return "ComputerGridControlViewModel"
            End Get
        End Property

        ''' <summary>
        ''' Created lazily, because the REST DAL is only available after construction.
        ''' </summary>
        Private _contextGenerator As MireVia.ContextMenuService.ContextMenuService
        Private ReadOnly Property ContextGenerator As MireVia.ContextMenuService.ContextMenuService
            Get
                If _contextGenerator Is Nothing Then
                    ' The menu service is given the REST DAL. BuildRowMenuItems is the first
                    ' caller that triggers this.
                    _contextGenerator = New MireVia.ContextMenuService.ContextMenuService(_restDal)
                End If
                Return _contextGenerator
            End Get
        End Property

        ''' <summary>
        ''' restDal is optional in the signature, but refresh, counts and group removal all
        ''' dereference it, so in practice the grid needs it.
        ''' </summary>
        Public Sub New(dal As IControlCenterDAL, Optional restDal As IControlCenterDAL = Nothing)
            ' Passes the computer grid GUID to the base class. HeaderItems later matches plugin
            ' header items against this same GUID.
            MyBase.New(IxbeDor.Classes.Constants.ComputerGridControlGuid, Nothing, ColumnMenuItem.Default, True, True, True)

            _dal = dal
            _restDal = restDal

            _windowService = New IxbeDor.Services.WindowService.WindowService()
            ' Attaches the window service to the main control-center object.
            _windowService.SetParent(modMain.objControlCenter)

            ' Registers custom cell views. The keys match the PropertyName of the two columns
            ' marked CustomContent in Columns.
            CellViewFinder.Register(Of AgentFlagsView)("Flags")
            CellViewFinder.Register(Of AgentUptimeView)("SystemUptime")

            ' Each registration routes one message type to a handler. Dispose removes all of them
            ' with a single Deregister(Me) on the same singleton.
            MessageService.Register(Of RetireAssetEventMessage)(Me, Nothing, AddressOf HandleRetireComputerEventMessage)
            MessageService.Register(Of ImportEventMessage)(Me, Nothing, AddressOf HandleImportEventMessage)
            MessageService.Register(Of ModifyScriptEventMessage)(Me, Nothing, AddressOf HandleModifyScriptEventMessage)
            MessageService.Register(Of CachedItemUpdatedEventMessage)(Me, Nothing, AddressOf HandleCachedItemUpdatedEventMessage)
            MessageService.Register(Of PluginInvalidatedContextMenuEventMessage)(
                Me,
                Nothing,
                AddressOf HandlePluginInvalidatedContextMenuEventMessage)

            ' New group-membership records matter only when the grid shows that group; see
            ' HandleIObjectCreatedEventMessage.
            MessageService.Register(Of IObjectCreatedEventMessage(Of GroupComputer))(Me, Nothing, AddressOf HandleIObjectCreatedEventMessage)

            ' All four lines use the same method name; VB resolves AddressOf to the overload whose
            ' parameter type matches each message type.
            MessageService.Register(Of IObjectModifiedEventMessage(Of Client))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)
            MessageService.Register(Of IObjectModifiedEventMessage(Of Computer))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)
            MessageService.Register(Of IObjectModifiedEventMessage(Of Location))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)
            MessageService.Register(Of IObjectModifiedEventMessage(Of Group))(Me, Nothing, AddressOf HandleIObjectModifiedEventMessage)

            ' Lets the view model auto-select the first row once rows arrive.
            MessageService.Register(Of GridItemsAddedEventMessage(Of ComputerModel))(Me, Nothing, AddressOf HandleGridItemsAddedEventMessage)

            ' Group targets can use the second message, which tells the user to pick a specific
            ' group before any computers show.
            DefaultEmptyMessage = "There are currently no computers to display"
            DefaultEmptyGroupMessage = "You must expand the parent/child group node(s) and then select a specific group to display computers"

            EmptyMessage = DefaultEmptyMessage
            ' Both delays are fixed here; handlers only call Start on these objects.
            _timedContextAndButtonReload = New TimedAction(1000, AddressOf ReloadButtonsAndContextMenus)
            _timedRefresh = New TimedAction(500, AddressOf Refresh)
        End Sub

        Private _columns As IEnumerable(Of GridColumn)
        ''' <summary>
        ''' Built once and cached. The first 16 columns are default-visible with Order 0 to 15. The
        ''' last six are hidden by default and have no Order. Flags cannot be sorted or searched,
        ''' and Friendly Name is flagged IsSecret.
        ''' </summary>
        Public Overrides ReadOnly Property Columns As IEnumerable(Of GridColumn)
            Get
                If _columns Is Nothing Then
                    _columns = New GridColumn() _
                    {
                        New GridColumn() With {.Header = "Name", .PropertyName = "Name", .IsDefault = True, .Order = 0},
                        New GridColumn() With {.Header = "Client", .PropertyName = "Client.Name", .IsDefault = True, .Order = 1},
                        New GridColumn() With {.Header = "Location", .PropertyName = "Location.Name", .IsDefault = True, .Order = 2},
                        New GridColumn() With {.Header = "Type", .PropertyName = "Type", .IsDefault = True, .Order = 3},
                        New GridColumn() With {
                            .Header = "OS",
                            .PropertyName = "OperatingSystemName",
                            .IsDefault = True,
                            .Order = 4
                        },
                        New GridColumn() With {
                            .Header = "IP Address",
                            .PropertyName = "LocalIPAddress",
                            .IsDefault = True,
                            .Order = 5
                        },
                        New GridColumn() With {.Header = "Domain", .PropertyName = "DomainName", .IsDefault = True, .Order = 6},
                        New GridColumn() With {
                            .Header = "Flags",
                            .PropertyName = "Flags",
                            .IsDefault = True,
                            .Order = 7,
                            .CustomContent = True,
                            .AllowSorting = False,
                            .AllowSearch = False
                        },
                        New GridColumn() With {
                            .Header = "Service Version",
                            .PropertyName = "RemoteAgentVersion",
                            .IsDefault = True,
                            .Order = 8
                        },
                        New GridColumn() With {.Header = "Agent Status", .PropertyName = "Status", .IsDefault = True, .Order = 9},
                        New GridColumn() With {
                            .Header = "Virus Scanner",
                            .PropertyName = "VirusScanner.Name",
                            .IsDefault = True,
                            .Order = 10
                        },
                        New GridColumn() With {
                            .Header = "Uptime",
                            .PropertyName = "SystemUptime",
                            .IsDefault = True,
                            .Order = 11,
                            .CustomContent = True
                        },
                        New GridColumn() With {.Header = "MAC", .PropertyName = "MACAddress", .IsDefault = True, .Order = 12},
                        New GridColumn() With {
                            .Header = "Last Contact",
                            .PropertyName = "RemoteAgentLastContact",
                            .IsDefault = True,
                            .Order = 13
                        },
                        New GridColumn() With {
                            .Header = "Last Logged in User",
                            .PropertyName = "LastUserName",
                            .IsDefault = True,
                            .Order = 14
                        },
                        New GridColumn() With {
                            .Header = "Last Inventory",
                            .PropertyName = "LastInventoryReceived",
                            .IsDefault = True,
                            .Order = 15
                        },
                        New GridColumn() With {.Header = "Date", .PropertyName = "DateAdded", .IsDefault = False},
                        New GridColumn() With {
                            .Header = "Version",
                            .PropertyName = "OperatingSystemVersion",
                            .IsDefault = False
                        },
                        New GridColumn() With {
                            .Header = "Bandwidth",
                            .PropertyName = "BandwidthDisplay",
                            .IsDefault = False,
                            .ContentAlignment = ColumnContentAlignment.Right
                        },
                        New GridColumn() With {
                            .Header = "Asset Date",
                            .PropertyName = "AssetDate",
                            .IsDefault = False
                        },
                        New GridColumn() With {
                            .Header = "Agent ID",
                            .PropertyName = "Id",
                            .IsDefault = False,
                            .ContentAlignment = ColumnContentAlignment.Right
                        },
                        New GridColumn() With {
                            .Header = "Friendly Name",
                            .PropertyName = "FriendlyName",
                            .IsDefault = False,
                            .IsSecret = True
                        }
                    }
                End If
                Return _columns
            End Get
        End Property

        Private _headerItems As IBindableCollection(Of IComboButtonViewModel)
        ''' <summary>
        ''' Built lazily by GetHeaderButtons. ReloadButtonsAndContextMenus replaces the cached
        ''' collection and raises the change notification.
        ''' </summary>
        Public Overrides ReadOnly Property HeaderItems As IBindableCollection(Of IComboButtonViewModel)
            Get
                If _headerItems Is Nothing Then
                    _headerItems = GetHeaderButtons()
                End If
                Return _headerItems
            End Get
        End Property

        ''' <summary>
        ''' Double-click takes no permission or can-execute delegates, so the single-selection check
        ''' happens inside the action.
        ''' </summary>
        Private ReadOnly _rowDoubleClickCommand As IPermissionCommand = New IxbeDor.RelayCommand(AddressOf RowDoubleClickAction, Nothing, Nothing, False, Nothing)
        Public Overrides ReadOnly Property RowDoubleClickCommand As IPermissionCommand
            Get
                Return _rowDoubleClickCommand
            End Get
        End Property
        Private Sub RowDoubleClickAction(param As Object)
            ' Opens the computer screen only for exactly one selected row. It uses the model's Id,
            ' whereas the multi-open paths use AgentId.
            If Selection IsNot Nothing AndAlso Selection.Count = 1 Then
                objFrmMain.OpenWindow_NewComputerScreen(New Integer() {Convert.ToInt32(Selection.ElementAt(0).Id)}, False, Nothing, Nothing, Nothing)
            End If
        End Sub


        ''' <summary>
        ''' Starts a refresh that swaps in new list sources, and returns an empty set at once. Rows
        ''' reach the grid through Items, not through this result.
        ''' </summary>
        Public Overrides Function GetItems() As Task(Of IEnumerable(Of ComputerModel))
            RefreshAction(Nothing)
            Return Task.FromResult(Enumerable.Empty(Of ComputerModel)())
        End Function

        Private _keyBindings As IEnumerable(Of KeyBinding)
        ''' <summary>
        ''' Built once. The Delete key runs the retire command, and the parameter is the Selection
        ''' collection object itself, so later selection changes show through it.
        ''' </summary>
        Public Overrides ReadOnly Property KeyBindings As IEnumerable(Of KeyBinding)
            Get
                If _keyBindings Is Nothing Then
                    _keyBindings = New KeyBinding() _
                    {
                        New KeyBinding(TryCast(GetCommand(IxbeDor.Classes.Constants.ComputerRetireCommandGuid, Nothing), IPermissionCommand),
                                       Key.Delete,
                                       ModifierKeys.None) With {
                            .CommandParameter = Selection
                        }
                    }
                End If
                Return _keyBindings
            End Get
        End Property

        Private Property _rowMenuItems As IList(Of IContextMenuItem)
        ''' <summary>
        ''' Cached menu tree. ReloadButtonsAndContextMenus swaps it for a freshly built one.
        ''' </summary>
        Public Overrides ReadOnly Property RowMenuItems As IEnumerable(Of IContextMenuItem)
            Get
                If _rowMenuItems Is Nothing Then
                    _rowMenuItems = BuildRowMenuItems()
                End If
                Return _rowMenuItems
            End Get
        End Property

        Private _asyncListSource As EvvaLinListSource(Of ComputerModel)
        ''' <summary>
        ''' Nothing until RefreshAction first runs. After that, each refresh replaces the instance
        ''' and raises an Items change.
        ''' </summary>
        Public Overrides ReadOnly Property Items As IBindableCollection(Of ComputerModel)
            Get
                Return _asyncListSource
            End Get
        End Property
        ''' <summary>
        ''' Inner source whose CurrentKeys the message handlers check to see whether a changed
        ''' computer is on screen.
        ''' </summary>
        Private _computersListSource As ComputersListSource

        Private _refreshCommand As ICommand = New IxbeDor.RelayCommand(AddressOf RefreshAction, Nothing, Nothing, False, Nothing)
        Public Overrides ReadOnly Property RefreshCommand As ICommand
            Get
                Return _refreshCommand
            End Get
        End Property
        ''' <summary>
        ''' Marks the grid loaded and loading, then swaps in a new inner source and a new wrapping
        ''' source. IsLoading is cleared later by ListSource_RelevantKeysObtained.
        ''' </summary>
        Private Sub RefreshAction(param As Object)
            IsLoaded = True
            IsLoading = True

            ' Registers the opening task only on the first run; the key callback completes it
            ' once.
            If _firstRun Then IndicatorService.ControlCenterOpeningCompletionTracker.RegisterTask(True)

            ' Unhooks the old source first, so only the newest source can report counts to this
            ' view model.
            If _computersListSource IsNot Nothing Then
                RemoveHandler _computersListSource.RelevantKeysObtained, AddressOf ListSource_RelevantKeysObtained
            End If

            ' Both repositories come from the REST DAL, so a non-REST DAL raises
            ' InvalidCastException here.
            _computersListSource = New ComputersListSource(DirectCast(_restDal, ControlCenterREST).ComputerRepository,
                                                           DirectCast(_restDal, ControlCenterREST).GroupComputerRepository)

            AddHandler _computersListSource.RelevantKeysObtained, AddressOf ListSource_RelevantKeysObtained

            ' With no Target, the new source keeps whatever default target it starts with.
            If Target IsNot Nothing Then
                _computersListSource.TargetId = Target.Key
                _computersListSource.TargetType = Target.Type
            End If

            ' Cleans up the previous wrapper before dropping the reference to it.
            If _asyncListSource IsNot Nothing Then
                _asyncListSource.Cleanup()
            End If

            _asyncListSource = New EvvaLinListSource(Of ComputerModel)(_computersListSource)
            ' Bindings read Items again and pick up the new source.
            NotifyPropertyChanged("Items")
        End Sub

        ''' <summary>
        ''' Final button order: the monitoring plugin button, Scripts (only with script access),
        ''' Commands, Monitors, the group plugin button, then the remaining plugin buttons sorted by
        ''' header. Collection-changed events stay suppressed until the list is complete.
        ''' </summary>
        Private Function GetHeaderButtons() As BindableCollection(Of IComboButtonViewModel)
            Dim ComboButtons = New BindableCollection(Of IComboButtonViewModel) With {.SuppressCollectionChanged = True}

            ' Get Button from Plugin header buttons
            Dim dictPluginButtons = New Dictionary(Of System.Guid, ComboButtonViewModel)
            ' Plugin buttons are keyed by their GUID. A duplicate GUID for this grid makes
            ' Dictionary.Add throw.
            For Each pluginHeaderItem As IxbeDor.Integrations.Interfaces.IGridControlHeaderItem In objPlugin.GridControlHeaderItems

                ' Keeps only the plugin items that target this grid's GUID.
                If pluginHeaderItem.GridControlGuid = Guid Then
                    dictPluginButtons.Add(pluginHeaderItem.Guid, ClonePluginComboButton(pluginHeaderItem))
                End If
            Next

            ' Static locals are set up on the first call and reused. These two GUIDs pick the
            ' plugin buttons that get fixed slots.
            Static newMonitoringButtonGuid As System.Guid = New System.Guid("05045C74-2654-45BA-A850-62260496CE00")
            Static newGroupButtonGuid As System.Guid = New System.Guid("DD6B02A7-45F2-4D0A-8B56-D0635C4FCBCC")

            ' Each fixed-slot button is removed from the dictionary so the sorted loop below does
            ' not add it again.
            If dictPluginButtons.ContainsKey(newMonitoringButtonGuid) Then
                ComboButtons.Add(dictPluginButtons(newMonitoringButtonGuid), False)
                dictPluginButtons.Remove(newMonitoringButtonGuid)
            End If

            If g_Permissions.SystemAccess(UserPermissions.Scripts) Then
                ComboButtons.Add(BuildScriptsComboButton(), False)
            End If

            ' Commands and Monitors are always added; Scripts depends on the permission check
            ' above.
            ComboButtons.Add(BuildCommandsComboButton(), False)
            ComboButtons.Add(BuildMonitorsComboButton(), False)

            If dictPluginButtons.ContainsKey(newGroupButtonGuid) Then
                ComboButtons.Add(dictPluginButtons(newGroupButtonGuid), False)
                dictPluginButtons.Remove(newGroupButtonGuid)
            End If

            ' Any plugin buttons left over are appended in ascending header order.
            For Each pluginComboButton As ComboButtonViewModel In _
                (From button In dictPluginButtons.Values Order By button.Header Ascending)
                ComboButtons.Add(pluginComboButton, False)
            Next

            ' Every button, plugin ones included, gets the shared Selection as its command
            ' parameter.
            For Each c As IComboButtonViewModel In ComboButtons
                c.CommandParameter = Selection
            Next
            ComboButtons.SuppressCollectionChanged = False

            Return ComboButtons
        End Function

        'Builds the Commands Combo Button.
        Private Function BuildCommandsComboButton() As ComboButtonViewModel
            ' The Commands button starts empty. It is filled from the row menu item whose header
            ' is the localized "Commands", and then custom commands are appended.
            Dim commandsButton As GridControlComboButtonViewModel = New _
                GridControlComboButtonViewModel(Enumerable.Empty(Of IContextMenuItem),
                                                LocalizationService.GetString("Global", "Commands", True),
                                                System.Guid.Empty,
                                                &H4C, True) With {.CommandParameter = Selection}


            Try
                ' Reading RowMenuItems can build the row menu tree here if it is not yet cached.
                For Each actionItem As IContextMenuItem In RowMenuItems
                    If actionItem.Header = LocalizationService.GetString("Global", "Commands", True) Then
                        commandsButton.Children.AddRange(actionItem.Children, False)
                    End If
                Next

                ' Adds the computer-category custom commands after the copied children, with a
                ' separator in between.
                AppendCustomCommands(commandsButton, EvvaLinCommon.ManagedEnums.CustomCommandCategory.Computer)
            Catch e As Exception
                ' On failure the error is logged, and the partly filled button is still returned
                ' and shown.
                g_Logger.LogEvent("Error in BuildCommandsComboButton: " _
                                            + e.Message _
                                            , EventLogEntryType.Error _
                                            , 1 _
                                            , False _
                                            )
            End Try

            Return commandsButton
        End Function

        'Builds the Monitors Combo Button.
        Private Function BuildMonitorsComboButton() As ComboButtonViewModel
            ' Monitors
            Dim monitorsButton As GridControlComboButtonViewModel = New _
                GridControlComboButtonViewModel(New List(Of IxbeDor.Classes.ContextMenuItem),
                                                LocalizationService.GetString("Global", "Monitors", True),
                                                System.Guid.Empty, 84, False) _
                With {.CommandParameter = Selection}

            Try
                ' Three fixed entries, each looked up by command GUID. TryCast yields Nothing when
                ' the found command is not an IPermissionCommand.
                monitorsButton.Children.Add(New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("frmMain", "ViewMonitors", True),
                                                   TryCast(GetCommand(IxbeDor.Classes.Constants.OpenMonitorsCommandGuid, Nothing),
                                                           IPermissionCommand),
                                                   Selection,
                                                   False,
                                                   Nothing), False)

                monitorsButton.Children.Add(
                    New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("Global", "CreateMonitor", True),
                                        TryCast(GetCommand(
                                            IxbeDor.Classes.Constants.AddCustomMonitorCommandGuid, Nothing),
                                                IPermissionCommand),
                                        Selection,
                                        False,
                                        Nothing), False)

                monitorsButton.Children.Add(
                    New IxbeDor.Classes.ContextMenuItem(LocalizationService.GetString("frmMain", "CreateMonitorViaWizard", True),
                                        TryCast(
                                            GetCommand(IxbeDor.Classes.Constants.OpenMonitorWizardCommandGuid, Nothing),
                                            IPermissionCommand),
                                        Selection,
                                        False,
                                        Nothing), False)
            Catch e As Exception
                ' A failure keeps whichever entries were already added.
                LogEvent(String.Format("Error in Computer Grid Control View Model BuildMonitorsComboButton: {0}", _
                                                    e.Message))
            End Try


            Return monitorsButton
        End Function


        'Builds the Scripts Combo Button.
        Private Function BuildScriptsComboButton() As ComboButtonViewModel

            ' Uses the nested Scripts button type, whose can-execute also checks script permission
            ' on every selected computer.
            Dim scriptsButton = New ScriptsComboButtonViewModel _
                (New List(Of IxbeDor.Classes.ContextMenuItem)) _
                    With {.CommandParameter = Selection}
            Try
                ' Copies the children of the row menu item whose header is the localized
                ' "Scripts".
                For Each actionItem As IContextMenuItem In RowMenuItems
                    If actionItem.Header = LocalizationService.GetString("Global", "Scripts", True) Then
                        scriptsButton.Children.AddRange(actionItem.Children, False)
                    End If
                Next
            Catch e As Exception
                LogEvent(String.Format("Error in Computer Grid Control View Model BuildScriptsComboButton: {0}",
                                            e.Message))
            End Try


            Return scriptsButton
        End Function

        Private Sub ReloadButtonsAndContextMenus()
            ' Runs on the UI dispatcher. It does nothing until the grid has loaded once.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(
                Sub()
                    If IsLoaded Then
                        ' The row menu must be rebuilt first, because the Commands and Scripts
                        ' header buttons copy their children from RowMenuItems.
                        _rowMenuItems = BuildRowMenuItems()
                        _headerItems = GetHeaderButtons()

                        ' Raised for both properties so the bound header and row menus pick up the
                        ' new instances.
                        NotifyPropertyChanged("HeaderItems")
                        NotifyPropertyChanged("RowMenuItems")
                    End If
                End Sub)
        End Sub

        ''' <summary>
        ''' Collects the AgentId of each selected row and opens them together in one computer
        ''' screen. Open failures are logged.
        ''' </summary>
        Private Sub OpenComputersSingleWindowCommandExecute(ByVal param As Object)
            If IsAtLeastOneItemSelected(Nothing) Then
                Dim lstIDs As List(Of Integer) = New List(Of Integer)()
                For Each compy As ComputerModel In Selection
                    lstIDs.Add(compy.AgentId)
                Next
                Try
                    objFrmMain.OpenWindow_NewComputerScreen(lstIDs, False, Nothing, Nothing, Nothing)
                Catch e As Exception
                    g_Logger.LogEvent(String.Concat("Unable to open computers in a single window from ComputerGridControlView Message: ", e.Message), EventLogEntryType.Error, 1, False)
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Same as the single-window version, except the second argument asks for a new window.
        ''' </summary>
        Private Sub OpenComputersInNewWindowCommandExecute(ByVal param As Object)
            If IsAtLeastOneItemSelected(Nothing) Then
                Dim lstIDs As List(Of Integer) = New List(Of Integer)()
                For Each compy As ComputerModel In Selection
                    lstIDs.Add(compy.AgentId)
                Next
                Try
                    objFrmMain.OpenWindow_NewComputerScreen(lstIDs, True, Nothing, Nothing, Nothing)
                Catch e As Exception
                    g_Logger.LogEvent(String.Concat("Unable to open computers in a new window from ComputerGridControlView Message: ", e.Message), EventLogEntryType.Error, 1, False)
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Runs a command looked up by GUID against the current selection.
        ''' </summary>
        Private ReadOnly _processCommandCommand As IPermissionCommand = New IxbeDor.RelayCommand(AddressOf ProcessCommandExecute, Nothing, Nothing, False, Nothing)
        Private ReadOnly Property ProcessCommandCommand As IPermissionCommand
            Get
                Return _processCommandCommand
            End Get
        End Property
        ''' <summary>
        ''' Expects a GUID. One selected row passes the model itself; several rows pass a list of
        ''' AgentIds. For example, rows with AgentId 5, 7 and 9 become Execute with the list {5, 7,
        ''' 9}.
        ''' </summary>
        Private Sub ProcessCommandExecute(prop As Object)

            ' The bad-argument case is only logged here; the cast inside the Try then fails and
            ' lands in its Catch.
            If prop Is Nothing OrElse Not TypeOf prop Is System.Guid Then
                g_Logger.LogEvent("Unable to perform computer grid command because supplied argument is not a command GUID.", EventLogEntryType.Error, 1, False)
            End If

            Try
                Dim command As ICommand = GetCommand(DirectCast(prop, System.Guid), Nothing)

                ' An unknown GUID gives no command, so nothing runs.
                If command Is Nothing Then Return

                If Selection.Count = 1 Then
                    command.Execute(Selection(0))
                Else
                    Dim lstIDs As List(Of Integer) = New List(Of Integer)()
                    For Each compy As ComputerModel In Selection
                        lstIDs.Add(compy.AgentId)
                    Next

                    command.Execute(lstIDs)
                End If
            Catch e As Exception
                ' Command failures are logged at Information level, not Error.
                g_Logger.LogEvent("Error in ProcessCommandExecute: " _
                                            + e.Message _
                                            , EventLogEntryType.Information _
                                            , 1 _
                                            , False _
                                            )
            End Try
        End Sub

        ''' <summary>
        ''' False for an empty selection. Otherwise true only when every selected computer grants
        ''' RemoteControl to the user.
        ''' </summary>
        Private Function CanMultiselectCommandExecute(ByVal prop As Object) As Boolean
            If Selection.Count < 1 Then
                Return False
            Else
                For Each compy As ComputerModel In Selection
                    If Not g_Permissions.ComputerAccess(ComputerPermissions.RemoteControl, compy.AgentId) Then
                        Return False
                    End If
                Next

                Return True
            End If
        End Function

        ''' <summary>
        ''' Pairs the removal action with the selection check CanRemoveComputerFromGroup and the
        ''' permission check MayRemoveComputerFromGroup.
        ''' </summary>
        Private ReadOnly _removeComputerFromGroupCommand As IPermissionCommand = _
                New IxbeDor.RelayCommand(AddressOf RemoveComputerFromGroupAction, _
                                 AddressOf CanRemoveComputerFromGroup, _
                                 AddressOf MayRemoveComputerFromGroup, _
                                 True, _
                                 Nothing)
        Public ReadOnly Property RemoveComputerFromGroupCommand As IPermissionCommand
            Get
                Return _removeComputerFromGroupCommand
            End Get
        End Property
        Private Function MayRemoveComputerFromGroup(ByVal param As Object) As Boolean
            ' Requires a group target and both the tools and edit-group system permissions.
            If Target Is Nothing OrElse Target.Type <> EvvaLin.Interfaces.ManagedType.Group OrElse Not g_Permissions.SystemAccess(UserPermissions.CanUseTools) OrElse Not g_Permissions.SystemAccess(UserPermissions.EditComputerGroupsSelectedComputers) Then
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' After confirmation, removes each selected computer from the target group one await at a
        ''' time. Failures are collected and reported in one dialog, and then the grid refreshes.
        ''' </summary>
        Private Async Sub RemoveComputerFromGroupAction(param As Object)
            If CanRemoveComputerFromGroup(param) Then
                ' Lists the rows as "Name (Id)" joined by commas, for example "PC1 (4),PC2 (9)".
                Dim objectListString As String = String.Join(",", _
                                                             Selection.Select( _
                                                                              Function(compy As ComputerModel) _
                                                                                  String.Format("{0} ({1})", _
                                                                                                compy.ComputerName, _
                                                                                                compy.Id _
                                                                                      )))
                ' Nothing is deleted unless the user confirms this dialog.
                If WindowService.ActionableResult( _
                    String.Format("Are you sure you want to remove the following computers from this group? {0}{0}{1}", _
                                  Environment.NewLine, _
                                  objectListString _
                        ), _
                    "Confirm Removal", _
                    "REMOVE" _
                    ) Then

                    ' Holds computers whose delete returned False or threw, so one failure does
                    ' not stop the remaining deletions.
                    Dim failedToRemove = New List(Of EvvaLin.Models.Computer)
                    ' Each selected item is cast to EvvaLin.Models.Computer, so selected rows
                    ' must be of that type.
                    For Each selectedComputer As EvvaLin.Models.Computer In Selection.ToList()
                        Try
                            ' The group key is sent as a string, and the computer is identified by
                            ' its Id.
                            If Not Await _restDal.DeleteGroupComputerAsync(Target.Key.ToString(), selectedComputer.Id) Then _
                                    failedToRemove.Add(selectedComputer)
                        Catch ex As Exception
                            ' A thrown error is logged and counted as a failure, just like a False
                            ' result.
                            g_Logger.LogEvent("Unable to remove computer from group. Message: " + ex.Message, EventLogEntryType.Error, 1, False)
                            failedToRemove.Add(selectedComputer)
                        End Try
                    Next
                    ' All failures appear in one dialog, in the same "Name (Id)" form as the
                    ' confirmation.
                    If failedToRemove.Any Then
                        Dim failedObjectListString As String =
                                String.Join(",", failedToRemove.Select(Function(compy As EvvaLin.Models.Computer) $"{compy.ComputerName} ({compy.Id})"))
                        WindowService.ShowDialog(
                            $"Unable to remove the following computers from this group: {Environment.NewLine}{Environment.NewLine}{failedObjectListString}",
                            "Could Not Remove Items")
                    End If

                    ' Refreshes even after partial failure, so the grid matches whatever the
                    ' server now holds.
                    RefreshAction(Nothing)
                End If
            End If
        End Sub

        Private Function CanRemoveComputerFromGroup(ByVal param As Object) As Boolean
            ' Needs a group target with key 1 or higher and a non-Nothing selection; it then
            ' returns whether anything is selected.
            If Target Is Nothing OrElse Target.Type <> EvvaLin.Interfaces.ManagedType.Group OrElse Target.Key < 1 OrElse Selection Is Nothing Then
                Return False
            Else
                Return Selection.Any
            End If
        End Function

#Region "Message Handlers"
        Private Sub HandleRetireComputerEventMessage(ByVal message As RetireAssetEventMessage)
            ' Ignored for group targets and for Delete actions.
            If Target IsNot Nothing AndAlso Target.Type <> EvvaLin.Interfaces.ManagedType.Group AndAlso Not message.Action = RetireAssetEventMessage.ActionType.Delete Then
                ' A restore can bring back any computer, so it refreshes without checking keys.
                If message.Action = RetireAssetEventMessage.ActionType.Restore Then
                    _timedRefresh.Start()
                ElseIf Not Me._timedRefresh.IsStarted AndAlso message.Action = RetireAssetEventMessage.ActionType.Retire AndAlso _computersListSource IsNot Nothing AndAlso _computersListSource.CurrentKeys IsNot Nothing Then
                    For Each listKey In _computersListSource.CurrentKeys
                        Dim intAgentID As Integer = 0
                        ' Keys that do not parse as integers are skipped. For example, the keys
                        ' {"3","12"} with a message Id of 12 start the refresh.
                        If Integer.TryParse(listKey, intAgentID) AndAlso intAgentID = message.Id Then
                            _timedRefresh.Start()
                        End If
                    Next
                End If
            End If
        End Sub

        Private Sub HandleImportEventMessage(ByVal message As ImportEventMessage)
            ' Only script and packed-script imports change the menus, so other import types are
            ' ignored.
            If Target IsNot Nothing AndAlso (message.Type = ImportEventMessage.ImportType.Script OrElse message.Type = ImportEventMessage.ImportType.PackedScript) Then
                _timedContextAndButtonReload.Start()
            End If
        End Sub

        Private Sub HandleModifyScriptEventMessage(ByVal message As ModifyScriptEventMessage)
            ' Updates, scripts of unknown type and computer scripts all rebuild the script menus.
            If Target IsNot Nothing AndAlso (message.Type = ModifyScriptEventMessage.ActionType.Update OrElse message.IsUnknownScriptType OrElse message.IsComputerScript) Then
                _timedContextAndButtonReload.Start()
            End If
        End Sub

        Private Sub HandleCachedItemUpdatedEventMessage(ByVal message As CachedItemUpdatedEventMessage)
            ' Permission, user-class, custom-command and custom-menu cache changes all affect
            ' which menu entries exist, so each one schedules a rebuild.
            If Target IsNot Nothing AndAlso message.ItemsUpdated IsNot Nothing AndAlso (message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.g_Permissions) OrElse message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.RSUserClasses) OrElse message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.RSCustomCommands) OrElse message.ItemsUpdated.Contains(CachedItemUpdatedEventMessage.CachedItem.RSCustomMenus)) Then
                _timedContextAndButtonReload.Start()
            End If
        End Sub

        Private Sub HandleIObjectModifiedEventMessage(ByVal message As IObjectModifiedEventMessage(Of Group))
            ' Stays -1 unless the group Id parses, and the check below also requires 1 or higher.
            Dim intGroupID As Integer = -1

            ' Only a change to the group currently shown, with a known computer list, is handled.
            If Target IsNot Nothing AndAlso Target.Type = EvvaLin.Interfaces.ManagedType.Group AndAlso Integer.TryParse(message.Item.Id, intGroupID) AndAlso intGroupID >= 1 AndAlso intGroupID = Target.Key AndAlso message.Item.Computers IsNot Nothing Then
                ' A different member count means membership changed, so the grid refreshes and the
                ' Count binding is notified.
                If message.Item.Computers.Count <> TotalItemCount Then
                    _timedRefresh.Start()
                    NotifyPropertyChanged("Count")
                Else
                    ' With equal counts, it refreshes as soon as one group member is missing from
                    ' the loaded keys. For example, keys {1,2,4} and members {1,2,3} refresh on
                    ' member 3.
                    If IsLoaded AndAlso _computersListSource IsNot Nothing AndAlso _computersListSource.CurrentKeys IsNot Nothing Then
                        For Each comp As EvvaLin.Models.Computer In message.Item.Computers
                            ' The key projection is rebuilt on each pass of the loop.
                            Dim currentComputers As IEnumerable(Of Integer) = (_computersListSource.CurrentKeys.Select(Function(conversion) Convert.ToInt32(conversion)))
                            If currentComputers Is Nothing OrElse currentComputers.Count = 0 OrElse Not currentComputers.Contains(Convert.ToInt32(comp.Id)) Then
                                _timedRefresh.Start()
                                Return
                            End If
                        Next
                    End If
                End If
            End If
        End Sub

        Private Sub HandleIObjectModifiedEventMessage(ByVal message As IObjectModifiedEventMessage(Of Client))
            Dim intClientID As Integer = -1

            ' Needs a valid client Id and name. A client target matches its own Id or key 0. A
            ' location target matches when the cache maps that location to this client. For
            ' example, location 12 mapped to client 3 refreshes when client 3 changes. Other
            ' target types pass both checks.
            If Target IsNot Nothing AndAlso Integer.TryParse(message.Item.Id, intClientID) AndAlso intClientID >= 1 AndAlso Not String.IsNullOrEmpty(message.Item.Name) AndAlso (Target.Type <> EvvaLin.Interfaces.ManagedType.Client OrElse Target.Key = intClientID OrElse Target.Key = 0) AndAlso (Target.Type <> EvvaLin.Interfaces.ManagedType.Location OrElse (objCache.LocationClientID.ContainsKey(Target.Key) AndAlso objCache.LocationClientID(Target.Key) = intClientID)) Then
                _timedRefresh.Start()
            End If
        End Sub

        Private Sub HandleIObjectModifiedEventMessage(ByVal message As IObjectModifiedEventMessage(Of Location))
            ' Needs a valid location Id plus a name or a client. A location target matches its own
            ' Id or key 0; other target types always pass this check.
            If Target IsNot Nothing AndAlso message.Item.Id >= 1 AndAlso (Not String.IsNullOrEmpty(message.Item.Name) OrElse message.Item.Client IsNot Nothing) AndAlso (Target.Type <> EvvaLin.Interfaces.ManagedType.Location OrElse message.Item.Id = Target.Key OrElse Target.Key = 0) Then
                _timedRefresh.Start()
            End If
        End Sub

        Private Sub HandleIObjectModifiedEventMessage(ByVal message As IObjectModifiedEventMessage(Of Computer))
            ' Taken together, the two clauses pass exactly when Target.Key is not 0, for any
            ' target type.
            If Target IsNot Nothing AndAlso (Target.Type <> EvvaLin.Interfaces.ManagedType.Group OrElse Target.Key <> 0) AndAlso (Target.Key <> 0 OrElse Target.Type = EvvaLin.Interfaces.ManagedType.Group) Then
                ' A client target refreshes when the computer's client Id string equals the target
                ' key. Otherwise it falls through to the loaded-key check below.
                If Target.Type = EvvaLin.Interfaces.ManagedType.Client Then
                    If message.Item.Client IsNot Nothing AndAlso Not String.IsNullOrEmpty(message.Item.Client.Id) AndAlso message.Item.Client.Id = Target.Key.ToString() Then
                        _timedRefresh.Start()
                        Return
                    End If
                ElseIf Target.Type = EvvaLin.Interfaces.ManagedType.Location AndAlso message.Item.Location IsNot Nothing AndAlso message.Item.Location.Id >= 1 Then
                    If message.Item.Location.Id = Target.Key Then
                        _timedRefresh.Start()
                        Return
                    End If
                End If

                ' Finally, it refreshes if the changed computer is one of the loaded rows,
                ' compared as strings.
                If _computersListSource IsNot Nothing AndAlso _computersListSource.CurrentKeys IsNot Nothing Then
                    For Each strKey As String In _computersListSource.CurrentKeys.Select(Function(converter) converter.ToString())
                        If strKey = message.Item.Id Then
                            _timedRefresh.Start()
                            Return
                        End If
                    Next
                End If
            End If
        End Sub

        Private Sub HandleIObjectCreatedEventMessage(ByVal message As IObjectCreatedEventMessage(Of GroupComputer))
            Dim intGroupID As Integer = -1

            ' A new membership record refreshes the grid only when it belongs to the group being
            ' shown.
            If Target IsNot Nothing AndAlso Target.Type = EvvaLin.Interfaces.ManagedType.Group AndAlso Integer.TryParse(message.Item.GroupId, intGroupID) AndAlso intGroupID >= 1 AndAlso intGroupID = Target.Key Then
                _timedRefresh.Start()
            End If
        End Sub

        Private Sub HandleGridItemsAddedEventMessage(ByVal message As GridItemsAddedEventMessage(Of ComputerModel))
            ' Acts only when the grid is visible, keys are loaded, and the selection is not
            ' already exactly the first loaded row.
            If Me.IsVisible AndAlso Not _itemsUpdating AndAlso _computersListSource IsNot Nothing AndAlso _computersListSource.CurrentKeys IsNot Nothing AndAlso _computersListSource.CurrentKeys.Count >= 1 AndAlso Selection IsNot Nothing AndAlso (Selection.Count <> 1 OrElse Not TypeOf _computersListSource(0) Is ComputerModel OrElse DirectCast(_computersListSource(0), ComputerModel).Id <> Selection(0).Id) Then
                ' With nothing selected, the first row becomes the selection.
                If Selection.Count = 0 Then
                    Selection.Add(DirectCast(_computersListSource(0), ComputerModel))
                Else
                    ' The flag guards the Clear and Add against nested grid-added messages. With
                    ' several rows selected, the selection is left unchanged.
                    _itemsUpdating = True
                    If Selection.Count = 1 AndAlso Selection(0).Id <> DirectCast(_computersListSource(0), ComputerModel).Id Then
                        Selection.Clear()
                        Selection.Add(DirectCast(_computersListSource(0), ComputerModel))
                    End If

                    _itemsUpdating = False
                End If
            End If
        End Sub

        Private Sub HandlePluginInvalidatedContextMenuEventMessage(ByVal message As PluginInvalidatedContextMenuEventMessage)
            ' Any plugin menu invalidation schedules a rebuild, with no filtering.
            _timedContextAndButtonReload.Start()
        End Sub

#End Region

#Region "Selection Filters"
        Private Function IsAtLeastOneItemSelected(ByVal param As Object) As Boolean
            ' Treats a Nothing selection the same as an empty one.
            If Selection Is Nothing OrElse Selection.Count = 0 Then
                Return False
            Else
                Return True
            End If
        End Function

        Private Function IsOneItemSelected(ByVal param As Object) As Boolean
            ' Unlike the check above, this reads Count directly, so it assumes Selection exists.
            Return Selection.Count = 1
        End Function

        Private Sub DoNothing(ByVal param As Object)
        End Sub

        Private Function SelectionContainsProbeMachine(ByVal param As Object) As Boolean
            ' True when any selected row's AgentId appears in the cached probe list. It returns
            ' False if that list or the selection is missing.
            If Selection Is Nothing OrElse Selection.Count < 1 OrElse objCache.ProbePCs Is Nothing Then
                Return False
            Else
                For Each compy As ComputerModel In Selection
                    If objCache.ProbePCs.Contains(compy.AgentId) Then
                        Return True
                    End If
                Next

                Return False
            End If
        End Function
#End Region

#Region "Context Menu/Combo Button Stuff"
        Private Sub AppendCustomCommands(ByVal parent As IParent(Of IContextMenuItem), ByVal category As EvvaLinCommon.ManagedEnums.CustomCommandCategory)

            ' Keeps the custom-command rows whose "Local" column equals the category's integer
            ' value. The query is deferred, so Count and the loop each run it.
            Dim commands = ModelDepot.Instance.CustomCommands.Values.Where(Function(r) Convert.ToInt32(r("Local")) = category)

            ' A Static local, looked up on the first call and reused, including when that first
            ' lookup gave Nothing.
            Static commandCommand As CustomCommandCommand = TryCast(CommandServiceSingleton.Instance.GetCommand(IxbeDor.Classes.Constants.CustomCommandCommandGuid),
                                                          CustomCommandCommand)
            If commandCommand IsNot Nothing Then

                ' The separator is added only when at least one custom command follows it.
                If commands.Count > 0 Then
                    parent.Children.Add(New IxbeDor.Classes.ContextMenuSeparator())
                End If

                'Now, add the custom commands.
                For Each row As DataRow In commands
                    Dim commandId As Integer = Convert.ToInt32(row("ID"))
                    ' Each entry wraps its command ID with the plain DAL and the shared
                    ' custom-command command. Its parameter is the live Selection.
                    parent.Children.Add(New IxbeDor.Classes.ContextMenuItem(
                        Convert.ToString(row("Name")),
                        New CustomCommandCommandWrapper(commandId, _dal, commandCommand),
                        Selection))
                Next
            End If
        End Sub

        ''' <summary>
        ''' Shows the shared not-implemented dialog.
        ''' </summary>
        Private Sub OpenNotImplementedDialog(ByVal param As Object)
            g_WindowOpener.ShowNotImplementedDialog()
        End Sub

        ''' <summary>
        ''' Builds the computer context-menu tree for the selection. It then points custom-command
        ''' and script-dummy entries at Selection, and for group targets adds a Remove From Group
        ''' entry.
        ''' </summary>
        Private Function BuildRowMenuItems() As IList(Of IContextMenuItem)
            Dim rowMenuItems = ContextGenerator.BuildContextMenuTreeForTarget(IxbeDor.Integrations.Interfaces.IContextMenuItem.Type.Computer, Selection)

            ' Looked up once. The insert helper finds the send-to-group entry by reference
            ' equality with this command.
            Static sendToGroupCommand As ICommand = CommandServiceSingleton.Instance.GetCommand(IxbeDor.Classes.Constants.SendToGroup)

            ' Depth-first walk. Children are visited before the item itself is checked.
            Dim recursiveLocateChildren As Action(Of IEnumerable(Of IContextMenuItem)) =
                Sub(items As IEnumerable(Of IContextMenuItem))
                    For Each menuItem As IContextMenuItem In items
                        If menuItem.Children IsNot Nothing Then
                            recursiveLocateChildren(menuItem.Children)
                        End If

                        'Put the selection on any custom command item. . .
                        If TypeOf menuItem Is ICustomCommandContextMenuItem Then
                            ' Custom-command items get the live Selection, so they act on whatever
                            ' is selected when they run.
                            menuItem.CommandParameter = Selection

                            'Same with script dummies.
                        ElseIf menuItem.Command Is ComputerContextMenuService.ScriptsDummyCommand Then
                            menuItem.CommandParameter = Selection
                        End If
                    Next
                End Sub

            ' Inserts the command directly after the item whose children contain the send-to-group
            ' command; other items with children are searched recursively. The loop bound is
            ' computed once before any insertion.
            Dim insertCommandBeforeCommand As Action(Of IList(Of IContextMenuItem), IContextMenuItem) =
                Sub(items As IList(Of IContextMenuItem), command As IContextMenuItem)
                    ' For example, with [Commands, Tools, Scripts] where Tools holds
                    ' send-to-group, the list becomes [Commands, Tools, Remove From Group,
                    ' Scripts].
                    For i As Integer = 0 To items.Count - 1
                        If items.ElementAt(i).Children IsNot Nothing Then
                            If items.ElementAt(i).Children.Any(
                                Function(item As IContextMenuItem)
                                    Return item.Command Is sendToGroupCommand
                                End Function) Then
                                items.Insert(i + 1, command)
                            Else
                                ' Items without the send-to-group command are searched one level
                                ' deeper.
                                insertCommandBeforeCommand(items.ElementAt(i).Children, command)
                            End If
                        End If
                    Next
                End Sub
            'Start with the first recursive call.
            recursiveLocateChildren(rowMenuItems)

            ' Remove From Group is offered only in group views, and only when the send-to-group
            ' command exists to anchor its position.
            If Target.Type = EvvaLin.Interfaces.ManagedType.Group Then
                If (sendToGroupCommand IsNot Nothing) _
                Then _
                    insertCommandBeforeCommand(rowMenuItems,
                                               New IxbeDor.Classes.ContextMenuItem("Remove From Group",
                                                                           RemoveComputerFromGroupCommand, Selection))
            End If

            Return rowMenuItems
        End Function
#End Region

        Private Sub Refresh()
            ' Moves the refresh onto the UI dispatcher, since TimedAction invokes this callback.
            System.Windows.Application.Current.Dispatcher.BeginInvoke(Sub() QueueRefresh())
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            ' The base class is disposed first, then this class's subscriptions and sources are
            ' released.
            MyBase.Dispose(disposing)
            If disposing Then
                ' One call removes every registration made in the constructor.
                MireVia.MessagingService.MessagingService.Instance.Deregister(Me)

                ' Cleans up the wrapper source, then drops both sources so no list source is
                ' referenced after disposal.
                If _asyncListSource IsNot Nothing Then
                    _asyncListSource.Cleanup()
                End If
                _asyncListSource = Nothing
                _computersListSource = Nothing
            End If
        End Sub

        ''' <summary>
        ''' Scripts header button whose availability depends on script permission on every selected
        ''' computer.
        ''' </summary>
        Friend Class ScriptsComboButtonViewModel
            Inherits GridControlComboButtonViewModel

            ''' <summary>
            ''' The header comes from the localization singleton, because this nested class has no
            ''' access to the outer instance's service.
            ''' </summary>
            Public Sub New(items As IEnumerable(Of IContextMenuItem))
                MyBase.New(items,
                           MireVia.Localization.LocalizationService.Instance.GetString("Global", "Scripts", True),
                           System.Guid.Empty, 149, True)
            End Sub
            Protected Overrides Function CommandCanExecute(ByVal param As Object) As Boolean
                ' CommandParameter must be a bindable collection of ComputerModel; anything else
                ' disables the button.
                Dim selectedComputers = TryCast(CommandParameter, IBindableCollection(Of ComputerModel))
                If selectedComputers Is Nothing OrElse Not MyBase.CommandCanExecute(param) Then Return False
                ' All over an empty selection is True, so only the base check can disable it then.
                Return selectedComputers.All(Function(c) g_Permissions.ComputerAccess(ComputerPermissions.LaunchScripts, c.AgentId))
            End Function
        End Class

        Public Overrides Async Function GetCount() As Task(Of Integer)
            ' A non-group target with key 0 counts all computers. Client and location targets
            ' count their own computers. Any other type gives 0.
            If Target.Type <> EvvaLin.Interfaces.ManagedType.Group AndAlso Target.Key = 0 Then
                Return Await _restDal.GetAllComputersCountAsync()
            ElseIf Target.Type = EvvaLin.Interfaces.ManagedType.Client Then
                Return Await _restDal.GetComputersForClientCountAsync(Target.Key)
            ElseIf Target.Type = EvvaLin.Interfaces.ManagedType.Location Then
                Return Await _restDal.GetComputersForLocationCountAsync(Target.Key)
            ElseIf Target.Type = EvvaLin.Interfaces.ManagedType.Group Then
                ' Group key 0 gives 0. This matches the expand-and-select empty message.
                If Target.Key = 0 Then
                    Return Await Task.FromResult(0)
                ElseIf Not g_Permissions.SystemAccess(UserPermissions.BypassComputerGroupChecks) AndAlso Not (Not String.IsNullOrWhiteSpace(g_Permissions.AccessGroups) AndAlso g_Permissions.AccessGroupIDList.Contains(Target.Key)) Then
                    Return Await Task.FromResult(0)
                Else
                    Return Await _restDal.GetComputersForGroupCountAsync(Target.Key)
                End If
            Else
                Return Await Task.FromResult(0)
            End If
        End Function

        ''' <summary>
        ''' Handles the inner source's key event. The reported value becomes the filtered count, and
        ''' the total comes from the source.
        ''' </summary>
        Private Async Sub ListSource_RelevantKeysObtained(value As Integer)
            ' Captures the source that raised this event so the Finally can tell whether a newer
            ' refresh replaced it during the await.
            Dim source As ComputersListSource = _computersListSource
            Try
                FilteredItemCount = value
                TotalItemCount = Await _computersListSource.GetTotalCountAsync()
                ' Raises an Items change so bindings pick up the new counts.
                NotifyPropertyChanged("Items")
            Catch ex As Exception
                ' A failed total-count request leaves the total at 0 and logs the error.
                TotalItemCount = 0
                g_Logger.LogEvent("An error occured trying to get the computers count from REST. Message: " + ex.Message, EventLogEntryType.Error, 1, False)
            Finally
                ' Loading ends and the first-run task completes whether or not the count
                ' succeeded. A source replaced meanwhile leaves IsLoading to the new one.
                If source Is _computersListSource Then IsLoading = False
                ' Completes the opening task registered by the first RefreshAction, exactly once.
                If _firstRun Then
                    IndicatorService.ControlCenterOpeningCompletionTracker.CompleteTask()
                    _firstRun = False
                End If
            End Try
        End Sub
    End Class
End Namespace
