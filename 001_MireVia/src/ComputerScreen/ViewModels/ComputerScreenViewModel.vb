' Holds the state and setup logic for the screen view model of a single computer. The constructor
' stores the computer id and the unit-of-work factory, then subscribes this instance to several
' message types. Stock data tiles come from a factory call that never throws to its caller.
' InitializeSystemWorkspaces reads the already-filled _dataTileLookup and sorts tile guids into
' Automation and Device workspaces by category. It then adds a disabled Plugin workspace and hands
' off to plugin initialization, so _dataTileLookup must be populated before it runs.
Option Explicit On
Option Strict On

Imports System.Collections.Concurrent
Imports System.Collections.ObjectModel
Imports System.Threading
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Classes.Constants
Imports IxbeDor.Controls.SearchMenu.Interfaces
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Interfaces
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Notifications

Namespace ComputerScreen.ViewModels
    Partial Public NotInheritable Class ComputerScreenViewModel
        Inherits IxbeDor.ViewModelBase
        Implements IDisposable

#Region "Constants"
        ''' <summary>
        ''' Interval in milliseconds for the System.Timers.Timer below, so the metronome ticks once
        ''' per second.
        ''' </summary>
        Private Const TimerDelay As Double = 1000

        ''' <summary>
        ''' (1 &lt;&lt; 7) is the 1000 0000 flag in the Automate database that denotes a network probe
        ''' </summary>
        Private Const ProbeFlag As Integer = 1 << 7

        ''' <summary>
        ''' Filled with String.Format. XOR flips bit {0} in `flags`, so with ProbeFlag (128) a row
        ''' holding 130 becomes 2. MySQL FIND_IN_SET matches ComputerID against a comma-separated
        ''' list in {1}, such as '12,15,20'. It compares each entry exactly, so a list written with
        ''' spaces after the commas would miss rows.
        ''' </summary>
        Private Const ClearProbeFlagFromComputersFormat As String = "UPDATE `computers` SET `flags` = `flags` ^ {0} WHERE FIND_IN_SET(`ComputerID`, '{1}') > 0;"
        ''' <summary>
        ''' Detaches the probe from one location by setting its ProbeId to 0; {0} is the numeric
        ''' LocationId inserted as text.
        ''' </summary>
        Private Const ClearProbeFromLocationFormat As String = "UPDATE `locations` SET `ProbeId` = 0 WHERE `LocationId` = {0};"
        ''' <summary>
        ''' Sets ComputerId to 0 on every network device at the location in {0}, dropping their link
        ''' to the probe computer.
        ''' </summary>
        Private Const ClearProbeFromNetworkDevicesForLocationFormat As String = "UPDATE `networkdevices` SET `ComputerId` = 0 WHERE `LocationId` = {0};"
#End Region ' Constants

#Region "Shared Fields"
        ''' <summary>
        ''' A fixed identifier shared by every instance. Unlike the system workspaces, which get
        ''' Guid.NewGuid on each build, it stays the same across screens.
        ''' </summary>
        Private Shared ReadOnly _defaultCustomWorkspaceGuid As New Guid("7253d975-22f3-46c8-9550-de6dc61951a2")
        ''' <summary>
        ''' Shared by every instance of this view model, so entries outlive any one screen;
        ''' ConcurrentDictionary allows updates from multiple threads.
        ''' </summary>
        Private Shared ReadOnly _selectedUserLookup As New ConcurrentDictionary(Of Integer, Integer)
        ''' <summary>
        ''' Also shared across instances, but a plain Dictionary, so its entries are visible to
        ''' every screen.
        ''' </summary>
        Private Shared ReadOnly _chatLookup As New Dictionary(Of Integer, IList(Of Integer))
#End Region ' Shared Fields

#Region "Private Fields"
        ''' <summary>
        ''' Set once by the constructor and later passed to InitializePlugins.
        ''' </summary>
        Private _computerId As Integer
        ''' <summary>
        ''' Lock object dedicated to the metronome timer; it is ReadOnly so the lock target cannot
        ''' change while the timer itself may be replaced.
        ''' </summary>
        Private ReadOnly _metronomeLock As New Object
        Private _metronome As New Timers.Timer(TimerDelay)
        Private _maximizing As Boolean
        Private _pluginCancelTokenSource As CancellationTokenSource
        ''' <summary>
        ''' An initial count of 1 lets only one caller hold it at a time, and SemaphoreSlim can also
        ''' be awaited asynchronously.
        ''' </summary>
        Private ReadOnly _infoLock As New SemaphoreSlim(1)
        ''' <summary>
        ''' Keyed by tile guid. InitializeSystemWorkspaces reads each entry's Category to decide
        ''' which system workspace lists that guid.
        ''' </summary>
        Private ReadOnly _dataTileLookup As New Dictionary(Of Guid, IDataTileViewModel)
        ''' <summary>
        ''' Filled by InitializeSystemWorkspaces with each system workspace under its freshly
        ''' generated guid.
        ''' </summary>
        Private ReadOnly _workspaceLookup As New Dictionary(Of Guid, IWorkspace)
        Private ReadOnly _contextMenuHelpers As New Dictionary(Of Integer, Global.MireVia.Classes.ContextMenuHelper.ContextMenuHelper)
        Private ReadOnly _commandPromptWindows As New Dictionary(Of Integer, Controls.CommandPromptModal)
        Private ReadOnly _pluginContexts As New Dictionary(Of Integer, IList(Of IList(Of IComputerScreenPluginContext)))
        Private _editor As Controls.WorkspaceEditorViewModel
        Private _contactLists As New Dictionary(Of Integer, IEnumerable(Of ComputerContactViewModel))
        Private ReadOnly _tilesMaximizedAtLeastOnce As New List(Of Guid)
        Private _maximizedTile As IDataTileViewModel
        Private _maximizedLegacyPluginTile As IDataTileViewModel
        Private _minimizedTiles As New BindableCollection(Of IDataTileViewModel)
        Private _currentDataTileViewModels As New BindableCollection(Of IDataTileViewModel)
        Private _computerShortcutList As New BindableCollection(Of Classes.GeneralComputerInfo)
        Private _users As New ObservableCollection(Of ComputerUserViewModel)
        ''' <summary>
        ''' -1 means no user is selected, following the usual list-selection convention.
        ''' </summary>
        Private _selectedUserIndex As Integer = -1
        Private _generalComputerInfo As Classes.GeneralComputerInfo
        Private _automationWorkspaceTile As IWorkspace
        Private _deviceWorkspaceTile As IWorkspace
        Private _pluginWorkspace As IWorkspace
        Private _currentCustomWorkspace As IWorkspace
        Private _isOverlayVisible As Boolean
        Private _isSearchMenuOpen As Boolean
        Private _searchMenuItems As New BindableCollection(Of ISearchable)
        Private _searchMenuStatics As New BindableCollection(Of ISearchableStatic)
        Private _nextStatus As String
        Private _notificationQueue As New Queue(Of INotificationMessage)
        Private _notifications As New ObservableCollection(Of INotificationMessage)
        Private _currentNotification As INotificationMessage
        Private _unviewedNotificationsCount As Integer
        Private _pluginShortcuts As New BindableCollection(Of IShortcutItem)
        Private _pluginActionItems As New BindableCollection(Of IActionItemViewModel)
        Private _contextChanging As Boolean = False
        Private _redirectorsContextMenu As New List(Of ContextMenuItem)
        Private _tunnelViewModel As RemoteConnections.Tunnels.Controls.ViewModels.TunnelControlViewModel
        ''' <summary>
        ''' Nullable so that Nothing can mean "not yet determined", separate from an explicit True
        ''' or False.
        ''' </summary>
        Private _usingNewTunnels As Boolean?
        Private _dialogService As New IxbeDor.Services.DialogService()
        Private _workspaces As New List(Of IWorkspace)
        Private _legacyPluginTiles As New List(Of Tiles.Data.LegacyPluginDataTileViewModel)
        Private _newPluginTiles As New List(Of IComputerScreenPluginDataTileViewModel)
        Private _unitOfWorkFactory As IUnitOfWorkFactory
        Private _customWorkspaces As New List(Of IWorkspace)
        Private _changeWorkspaceCommand As New RelayCommand(AddressOf ChangeWorkspaceAction, Nothing, Nothing, False, Nothing)
        Private _changeContextCommand As New RelayCommand(AddressOf ChangeContextAction, Nothing, Nothing, False, Nothing)
        Private _deleteContextCommand As New RelayCommand(AddressOf DeleteContextAction, Nothing, Nothing, False, Nothing)
        Private _maximizeWorkspaceTileCommand As New RelayCommand(AddressOf MaximizeWorkspaceTileAction, Nothing, Nothing, False, Nothing)
        ''' <summary>
        ''' Uses the two-argument RelayCommand overload, pairing the action with a can-execute
        ''' check. Commands 108 and 109 follow the same pattern, while most others pass Nothing in
        ''' those slots.
        ''' </summary>
        Private _maximizeMinimizedTileCommand As New RelayCommand(AddressOf MaximizeMinimizedTileAction, AddressOf CanMaximizeMinimizedTile)
        Private _popoutViceroyCommand As New RelayCommand(AddressOf PopoutViceroyAction, Nothing, Nothing, False, Nothing)
        Private _deleteViceroyCommand As New RelayCommand(AddressOf DeleteViceroyAction, Nothing, Nothing, False, Nothing)
        Private _openWorkspaceEditorCommand As New RelayCommand(AddressOf OpenWorkspaceEditorAction, Nothing, Nothing, False, Nothing)
        Private _searchMenuDataTileCommand As New RelayCommand(AddressOf SearchMenuDataTileAction, Nothing, Nothing, False, Nothing)
        Private _runCommand As New RelayCommand(AddressOf RunAction, Nothing, Nothing, False, Nothing)
        Private _editConfigurationCommand As New RelayCommand(AddressOf EditConfigurationAction, Nothing, Nothing, False, Nothing)
        Private _openCommandPromptCommand As New RelayCommand(AddressOf OpenCommandPromptAction, Nothing, AddressOf MayOpenCommandPrompt, False, Nothing)
        Private _openTelnetCommand As New RelayCommand(AddressOf OpenTelnetAction, Nothing, AddressOf MayOpenTelnet, False, Nothing)
        Private _showComputerHistoryCommand As New RelayCommand(AddressOf ShowComputerHistoryAction, Nothing, AddressOf MayShowComputerHistory, False, Nothing)
        Private _openScreenshotsCommand As New RelayCommand(AddressOf OpenScreenShotsAction, Nothing, Nothing, False, Nothing)
        Private _openChatCommand As New RelayCommand(AddressOf OpenChatAction, Nothing, Nothing, False, Nothing)
        Private _clearNotificationsCommand As New RelayCommand(AddressOf ClearNotificationsAction, AddressOf CanClearNotifications)
        Private _markNotificationsReadCommand As New RelayCommand(AddressOf MarkNotificationsReadAction, AddressOf CanMarkNotificationsRead)
        Private _toggleNetworkProbeCommand As New RelayCommand(AddressOf ToggleNetworkProbeAction, Nothing, Nothing, False, Nothing)
        Private _legacyCloseTunnelCommand As New RelayCommand(AddressOf LegacyCloseTunnelAction, Nothing, Nothing, False, Nothing)
        Private _showTunnelInfoCommand As New RelayCommand(AddressOf ShowTunnelInfoAction, Nothing, Nothing, False, Nothing)
        Private _maintenanceModeCommand As New RelayCommand(AddressOf MaintenanceModeAction, Nothing, Nothing, False, Nothing)
        Private _toggleAgentMasterModeCommand As New RelayCommand(AddressOf ToggleMasterModeAction, Nothing, Nothing, False, Nothing)
        Private _toggleRunAgentAsLocalAccountCommand As New RelayCommand(AddressOf ToggleRunAgentAsLocalAccountAction, Nothing, Nothing, False, Nothing)
        Private _changeComputerAssetTagCommand As New RelayCommand(AddressOf ChangeComputerAssetTagAction, Nothing, Nothing, False, Nothing)
        Private _changeComputerAssetDateCommand As New RelayCommand(AddressOf ChangeComputerAssetDateAction, Nothing, Nothing, False, Nothing)
        Private _changeComputerCommentCommand As New RelayCommand(AddressOf ChangeComputerCommentAction, Nothing, Nothing, False, Nothing)
        Private _toggleFasTalkCommand As New RelayCommand(AddressOf ToggleFasTalkAction, Nothing, Nothing, False, Nothing)
        ''' <summary>
        ''' Concurrent so pending updates can be added and removed from more than one thread; only
        ''' the integer keys carry meaning, since the values are typed Object.
        ''' </summary>
        Private _pendingAccountFlagUpdates As New ConcurrentDictionary(Of Integer, Object)
        Private _openComputerTunnels As New Dictionary(Of Integer, IList(Of RedirectorViewModel))
        ''' <summary>
        ''' Built once per instance. Each {0} becomes Environment.NewLine, so {0}{0} produces a
        ''' blank line between paragraphs.
        ''' </summary>
        Private ReadOnly FasTalkPrompt As String = String.Format("[ FasTalk is currently DISABLED ]{0}{0}Enabling FasTalk increases the communication rate {0}between the remote agent and the Automate Server.{0}{0}(This warning can be turned off by disabling the {0}""Show Prompt for FasTalk"" option in {0}Dashboard > Config > Control Center.){0}{0}    * Enable FasTalk for this Session?", Environment.NewLine)
        Private disposedValue As Boolean

#End Region ' Private Fields

#Region "Initialization and Opening"
        <Obsolete("Need to remove UnitOfWorkFactory dependency in v12")>
        Public Sub New(ByVal computerId As Integer, unitOfWorkFactory As IUnitOfWorkFactory)
            ' Stored before any message registration below, so handlers that run right away can
            ' already see the id and factory.
            _computerId = computerId
            Me._unitOfWorkFactory = unitOfWorkFactory

            ' Subscriptions start at construction, so handlers can be called before any tiles or
            ' workspaces have been built.
            MessagingService.Register(Of INotificationMessage)(Me, Nothing, AddressOf HandleNotificationMessage)
            MessagingService.Register(Of InternalCommands.RemoteCommand.ModifiedMessage)(Me, Nothing, AddressOf HandleRemoteCommandModifiedMessage)
            MessagingService.Register(Of InternalCommands.Tunnel.TunnelInternalCommandMessageBase)(Me, Nothing, AddressOf HandleTunnelMessage)
            MessagingService.Register(Of Events.UIEvents.ComputerScreen.ResetDataTilesEventMessage)(Me, Nothing, AddressOf HandleResetTilesEventMessage)
            MessagingService.Register(Of Events.DataEvents.EnableNetworkProbeEventMessage)(Me, Nothing, AddressOf HandleEnableNetworkProbeEventMessage)

            ' Monitor for script progress notifications
            MessagingService.Register(Of ScriptResults.IScriptResultMessage)(Me, Nothing, AddressOf HandleScriptResultMessage)
        End Sub
#End Region ' Initialization and Opening

#Region "Methods"
#Region "Initialization, Opening, Closing"
        ''' <summary>
        ''' Always returns a new list, never Nothing. If the factory throws, the exception is logged
        ''' and an empty list comes back instead of propagating. GeneralComputerInfo is read here,
        ''' so it should be set before this is called.
        ''' </summary>
        Private Function GetStockDataTileViewModels() As IEnumerable(Of IDataTileViewModel)
            Dim retviewModels As New List(Of IDataTileViewModel)
            Dim viewModels As IEnumerable(Of IDataTileViewModel) = Nothing
            Try
                viewModels = Factories.ComputerScreenItemFactory.CreateTiles(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
            Catch ex As Exception
                modMain.g_Logger.LogException(ex, Nothing)
            End Try

            ' The IsNot Nothing check covers the case where the factory threw and viewModels kept
            ' its initial Nothing.
            If viewModels IsNot Nothing AndAlso viewModels.Any Then retviewModels.AddRange(viewModels)

            Return retviewModels
        End Function

#End Region ' Initialization, Opening, Closing

#Region "Specific Data Tile Methods"
        ''' <summary>
        ''' Needs _dataTileLookup already populated, because category membership is copied from it
        ''' at this moment. Tiles added later do not join the Automation or Device workspace through
        ''' this method.
        ''' </summary>
        Private Sub InitializeSystemWorkspaces()
            Dim name As String


            name = AttributeHelpers.GetDisplayTextAttribute(Classes.Constants.SystemWorkspaces.Automation)
            ' Guid.NewGuid gives this workspace a new identity on every build, so its guid cannot
            ' be stored and matched across screens.
            AutomationWorkspace = New Classes.Workspace(name, Guid.NewGuid, Icons.AutomationWorkspaceTile, ChangeWorkspaceCommand, DataTileCategory.Automation, False)
            ' Scans every tile but keeps only the Automation category. For example, a lookup with
            ' three Automation tiles and two Device tiles yields three guids here.
            For Each tileGuid In _dataTileLookup.Keys
                If _dataTileLookup(tileGuid).Category = DataTileCategory.Automation Then
                    AutomationWorkspace.TileGuids.Add(tileGuid)
                End If
            Next
            ' Each system workspace goes into both the ordered Workspaces list and the guid
            ' lookup, so both stay in step.
            Workspaces.Add(AutomationWorkspace)
            _workspaceLookup.Add(AutomationWorkspace.Guid, AutomationWorkspace)


            name = AttributeHelpers.GetDisplayTextAttribute(Classes.Constants.SystemWorkspaces.Device)
            ' Built the same way as the Automation workspace, but filtered on
            ' DataTileCategory.Device.
            DeviceWorkspace = New Classes.Workspace(name, Guid.NewGuid, Icons.DeviceWorkspaceTile, ChangeWorkspaceCommand, DataTileCategory.Device, False)
            For Each tileGuid In _dataTileLookup.Keys
                If _dataTileLookup(tileGuid).Category = DataTileCategory.Device Then
                    DeviceWorkspace.TileGuids.Add(tileGuid)
                End If
            Next
            Workspaces.Add(DeviceWorkspace)
            _workspaceLookup.Add(DeviceWorkspace.Guid, DeviceWorkspace)


            name = AttributeHelpers.GetDisplayTextAttribute(Classes.Constants.SystemWorkspaces.Plugins)
            ' Starts disabled and with no tile guids, unlike the two workspaces above, because no
            ' tiles are assigned to it here.
            PluginWorkspace = New Classes.Workspace(name, Guid.NewGuid, Icons.PluginWorkspaceTile, ChangeWorkspaceCommand, DataTileCategory.Plugin, False) With {
                .IsEnabled = False
            }
            Workspaces.Add(PluginWorkspace)
            _workspaceLookup.Add(PluginWorkspace.Guid, PluginWorkspace)

            ' Runs last, after all three system workspaces exist, including the Plugin workspace.
            InitializePlugins(_computerId)
        End Sub
#End Region ' Specific Data Tile Methods
#End Region ' Methods

    End Class
End Namespace
