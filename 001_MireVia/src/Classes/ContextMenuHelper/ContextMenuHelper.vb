' Builds the context menu for selected targeted objects: it holds one relay command per remote
' action and builds a submenu from custom-menu plugins. The shared constructor runs once, before
' the class is first used. It reads the current user's command level and loads each remote
' command's level from the cached command table, so every instance reads the same values. Each
' instance gets the target collection and a unit-of-work factory, creates one unit of work at
' construction, and keeps its own dialog and window services. The plugin submenu builder uses the
' ID of the first target as the computer it checks against.
Imports System.Collections.ObjectModel
Imports System.Windows
Imports DevExpress.Mvvm.UI.Interactivity
Imports EvvaLin.Commands
Imports EvvaLin.Commands.Redirectors
Imports EvvaLin.Controls
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.DataObjects
Imports EvvaLin.Extensions
Imports EvvaLin.Interfaces
Imports EvvaLin.Managers
Imports EvvaLin.Models.Apis.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Views
Imports MireVia.Factories
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Interfaces
Imports MireVia.WcfClient
Imports EvvaLin.Models.Dtos
Imports EvvaLinCommon
Imports EvvaLinCommon.ManagedEnums
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Services
Imports IxbeDor.Services.WindowService.Interfaces
Imports MireVia.Classes.ContextMenuHelper.Interfaces
Imports MireVia.Commands
Imports MireVia.Commands.Redirectors

Namespace Classes.ContextMenuHelper

    Public Partial Class ContextMenuHelper

#Region " Data Members "

        Dim _ltpWindowService As IWindowService
        ''' <summary>
        ''' Targets supplied by the caller; the plugin menu builder reads only the first entry.
        ''' </summary>
        Dim _targets As ObservableCollection(Of ITargetedObject)
        Dim _unitOfWorkFactory As IUnitOfWorkFactory
        ''' <summary>
        ''' Created once in the constructor from the factory and kept for the life of this helper,
        ''' so all work done through this helper shares one unit of work.
        ''' </summary>
        Dim _unitOfWork As IUnitOfWork
        Dim _messagingService As IMessagingService

        ''' <summary>
        ''' Shared across all helpers; set once by the shared constructor from the signed-in user's
        ''' permissions.
        ''' </summary>
        Private Shared _userCommandLevel As Integer
        ''' <summary>
        ''' Maps each remote command ID to its starting level, filled by the shared constructor from
        ''' the cached command rows.
        ''' </summary>
        Private Shared _commandLevels As IDictionary(Of RemoteCommandIDs, Integer)
        ''' <summary>
        ''' Initialized at declaration, so it exists before the shared constructor runs, and one
        ''' dictionary is shared by every helper instance.
        ''' </summary>
        Private Shared _networkDeviceCache As IDictionary(Of Integer, NetworkDeviceInfo) = New Dictionary(Of Integer, NetworkDeviceInfo)

#End Region

#Region " Constructors "

        Public Sub New(targets As ObservableCollection(Of ITargetedObject), unitOfWorkFactory As IUnitOfWorkFactory)
            ' Uses the process-wide messaging service instance rather than one passed in by the
            ' caller.
            _messagingService = MessagingService.MessagingService.Instance
            _unitOfWorkFactory = unitOfWorkFactory
            ' Creates the unit of work immediately, so building a helper always calls the factory
            ' once, even if no command is ever run.
            _unitOfWork = _unitOfWorkFactory.CreateUnitOfWork()
            _targets = targets
            ' New helpers start with the new patching flow turned on; callers can change it
            ' afterwards through the public property.
            Me.UsingNewPatching = True
        End Sub

        ''' <summary>
        '''     Initializes the <see cref="ContextMenuHelper" /> class.
        ''' </summary>
        Shared Sub New()
            'Create a collection of commands so we know what level each command starts
            'We need this collection to shortcircuit menu items that we're going to bypass
            _userCommandLevel = g_Permissions.User.CommandLevel
            ' Must be created before the loop, because the loop adds through the CommandLevels
            ' property, which returns this field.
            _commandLevels = New Dictionary(Of RemoteCommandIDs, Integer)

            For Each dr As DataRow In objCache.RSRemoteCommands.Tables(0).Rows
                ' DirectCast does no conversion, so an ID or Level column holding a different
                ' runtime type throws InvalidCastException. That exception is raised while the
                ' class is initializing.
                Dim id As RemoteCommandIDs = DirectCast(dr("ID"), RemoteCommandIDs)
                Dim level As Integer = DirectCast(dr("Level"), Integer)
                ' Dictionary.Add throws on a repeated key, so a duplicate ID row would stop the
                ' shared constructor.
                CommandLevels.Add(id, level)
            Next
        End Sub

#End Region

#Region " Properties "

        Private ReadOnly Property Targets As ObservableCollection(Of ITargetedObject)
            Get
                Return _targets
            End Get
        End Property

        Private ReadOnly Property UnitOfWorkFactory As IUnitOfWorkFactory
            Get
                Return _unitOfWorkFactory
            End Get
        End Property

        Private ReadOnly Property UnitOfWork As IUnitOfWork
            Get
                Return _unitOfWork
            End Get
        End Property

        ''' <summary>
        ''' Each helper gets its own new dialog service instance at construction.
        ''' </summary>
        Private Property DialogService As IDialogService = New DialogService()
        ''' <summary>
        ''' Each helper gets its own new window service instance. This is separate from the
        ''' IWindowService field declared above.
        ''' </summary>
        Private Property WindowService As IxbeDor.Services.WindowService.WindowService = New IxbeDor.Services.WindowService.WindowService()

        ''' <summary>
        ''' Read-only from outside; the value is captured once when the class is initialized.
        ''' </summary>
        Public Shared ReadOnly Property UserCommandLevel As Integer
            Get
                Return _userCommandLevel
            End Get
        End Property

        ''' <summary>
        ''' The dictionary itself is returned, not a copy, so callers read and can change the same
        ''' shared map.
        ''' </summary>
        Public Shared ReadOnly Property CommandLevels As IDictionary(Of RemoteCommandIDs, Integer)
            Get
                Return _commandLevels
            End Get
        End Property

        Private Shared ReadOnly Property NetworkDeviceCache As IDictionary(Of Integer, NetworkDeviceInfo)
            Get
                Return _networkDeviceCache
            End Get
        End Property

        ''' <summary>
        ''' Public flag that callers set; it defaults to False.
        ''' </summary>
        Public Property HideSomeMenus As Boolean
        Public Property UsingNewPatching As Boolean

        Private ReadOnly Property Depot As ModelDepot
            Get
                ' Returns the process-wide model depot singleton on each access and caches nothing
                ' here.
                Return ModelDepot.Instance
            End Get
        End Property

        Private ReadOnly Property BackingRedirectorCommand As RunRedirectorCommand
            Get
                ' Lazy lookup: the permission command is fetched by its GUID only on first use and
                ' then cached in the backing field.
                If _backingRedirectorCommand Is Nothing Then
                    ' TryCast gives Nothing when the returned command is not a
                    ' RunRedirectorCommand. In that case the field stays Nothing and the lookup
                    ' repeats on every access.
                    _backingRedirectorCommand = TryCast(CommandHelpers.GetPermissionCommand(IxbeDor.Classes.Constants.RunRedirectorCommandGuid), RunRedirectorCommand)
                End If
                Return _backingRedirectorCommand
            End Get
        End Property

#End Region

#Region " Commands "

        ''' <summary>
        ''' Field initializers run before the constructor body, so each helper creates its own set
        ''' of commands bound to its own handler methods. Commands built without a second delegate
        ''' take no can-execute check here.
        ''' </summary>
        Dim _resendEverythingCommand As New RelayCommand(AddressOf ResendEverythingAction)
        Dim _resendEventsCommand As New RelayCommand(AddressOf ResendEventsAction, AddressOf CanResendEventsExecute)
        Dim _resendHardwareCommand As New RelayCommand(AddressOf ResendHardwareAction, AddressOf CanResendHardwareExecute)
        Dim _resendPrintersCommand As New RelayCommand(AddressOf ResendPrintersAction, AddressOf CanResendPrintersExecute)
        Dim _resendProcessesCommand As New RelayCommand(AddressOf ResendProcessesAction, AddressOf CanResendProcessesExecute)
        Dim _resendPatchesCommand As New RelayCommand(AddressOf ResendPatchesAction, AddressOf CanResendPatchesExecute)
        Dim _resendServicesCommand As New RelayCommand(AddressOf ResendServicesAction, AddressOf CanResendServicesExecute)
        Dim _resendStartupListCommand As New RelayCommand(AddressOf ResendStartupListAction, AddressOf CanResendStartupExecute)
        Dim _resendDiskInfoCommand As New RelayCommand(AddressOf ResendDiskInfoAction, AddressOf CanResendDiskInfoExecute)
        Dim _resendSoftwareCommand As New RelayCommand(AddressOf ResendSoftwareAction, AddressOf CanResendSoftwareExecute)
        Dim _resendSystemInfoCommand As New RelayCommand(AddressOf ResendSystemInfoAction, AddressOf CanResendSystemInfoExecute)
        Dim _resendNetworkInfoCommand As New RelayCommand(AddressOf ResendNetworkInfoAction, AddressOf CanResendNetworkInfoExecute)
        Dim _updateConfigCommand As New RelayCommand(AddressOf UpdateConfigAction, AddressOf CanUpdateConfigExecute)
        Dim myOpenFileExplorerCommand As New RelayCommand(AddressOf OpenFileExplorerCommandHandler)
        Dim myOpenRegistryEditorCommand As New RelayCommand(AddressOf OpenRegistryEditorCommandHandler)
        ''' <summary>
        ''' Eight Windows Update commands, from here through the agent install, share the
        ''' CanSetWindowsUpdateExecute check. Changing that check changes whether all eight can run.
        ''' </summary>
        Dim mySetWindowsUpdateDefaultsCommand As New RelayCommand(AddressOf SetWindowsUpdateDefaults, AddressOf CanSetWindowsUpdateExecute)
        Dim myDisableUserAccessToWindowsUpdateCommand As New RelayCommand(AddressOf DisableUserAccessToWindowsUpdateCommandHandler, AddressOf CanSetWindowsUpdateExecute)
        Dim myEnableUserAccessToWindowsUpdateCommand As New RelayCommand(AddressOf EnableUserAccessToWindowsUpdateCommandHandler, AddressOf CanSetWindowsUpdateExecute)
        Dim myForceWindowsUpdateToRunCommand As New RelayCommand(AddressOf ForceWindowsUpdateToRunCommandHandler, AddressOf CanSetWindowsUpdateExecute)
        Dim mySetWSUSServerAddressCommand As New RelayCommand(AddressOf SetWSUSServerAddressCommandHandler, AddressOf CanSetWindowsUpdateExecute)
        Dim mySetWindowsUpdateToEvvaLinOnlyCommand As New RelayCommand(AddressOf SetWindowsUpdateToEvvaLinOnlyCommandHandler, AddressOf CanSetWindowsUpdateExecute)
        Dim myDisableWindowsUpdateCommand As New RelayCommand(AddressOf DisableWindowsUpdateCommandHandler, AddressOf CanSetWindowsUpdateExecute)
        Dim myInstallWindowsUpdateAgentCommand As New RelayCommand(AddressOf InstallWindowsUpdateAgentCommandHandler, AddressOf CanSetWindowsUpdateExecute)
        Dim myReattemptFailedPatchesCommand As New RelayCommand(AddressOf ReattemptFailedPatchesCommandHandler)
        ''' <summary>
        ''' Both patch-deployment commands share one can-execute check; reattempting failed patches,
        ''' just above, has none.
        ''' </summary>
        Dim myDeployAllSecurityPatchesCommand As New RelayCommand(AddressOf DeployAllSecurityPatchesCommandHandler, AddressOf CanDeployPatchesExecute)
        Dim myDeployAllApprovedPatchesCommand As New RelayCommand(AddressOf DeployAllApprovedPatchesCommandHandler, AddressOf CanDeployPatchesExecute)
        Dim myScheduledTaskCommand As New RelayCommand(AddressOf ScheduledTaskCommandHandler, AddressOf CanScheduleTaskExecute)
        ''' <summary>
        ''' The full scan and the definitions update are enabled by the same virus-command check.
        ''' </summary>
        Dim _fullSystemVirusScanCommand As New RelayCommand(AddressOf FullSystemVirusScanAction, AddressOf CanVirusCommandExecute)
        Dim _updateVirusDefsCommand As New RelayCommand(AddressOf UpdateVirusDefsAction, AddressOf CanVirusCommandExecute)
        Dim _downloadFileFromElnoLinCommand As New RelayCommand(AddressOf DownloadFileFromElnoLinAction, AddressOf CanDownloadFileFromElnoLinExecute)
        Dim _downloadFileFromAddressCommand As New RelayCommand(AddressOf DownloadFileFromAddressAction, AddressOf CanDownloadFileFromAddressExecute)
        Dim _findAFileCommand As New RelayCommand(AddressOf FindAFileAction, AddressOf CanFindAFileExecute)
        Dim _diskCleanupCommand As New RelayCommand(AddressOf DiskCleanupAction, AddressOf CanDiskCleanupExecute)
        Dim _sendMessageCommand As New RelayCommand(AddressOf SendMessageAction, AddressOf CanSendMessageExecute)
        Dim _openBrowserCommand As New RelayCommand(AddressOf OpenBrowserAction, AddressOf CanOpenBrowserExecute)
        Dim _runAProgramCommand As New RelayCommand(AddressOf RunAProgramAction, AddressOf CanRunProgramExecute)
        Dim _requestScreenshotCommand As New RelayCommand(AddressOf RequestScreenshotAction, AddressOf CanRequestScreenshotExecute)
        Dim _ipConfigCommand As New RelayCommand(AddressOf IpConfigAction, AddressOf CanIpConfigExecute)
        Dim _ipRenewCommand As New RelayCommand(AddressOf IpRenewAction, AddressOf CanIpRenewExecute)
        Dim _mapNetworkDriveCommand As New RelayCommand(AddressOf MapNetworkDriveAction, AddressOf CanMapNetworkDriveExecute)
        Dim _quickPingCommand As New RelayCommand(AddressOf QuickPingAction)
        Dim _resolveHostnameCommand As New RelayCommand(AddressOf ResolveHostnameAction, AddressOf CanResolveHostnameExecute)
        Dim _scanForHostsCommand As New RelayCommand(AddressOf ScanForHostsAction, AddressOf CanScanForHostsExecute)
        Dim _portScanCommand As New RelayCommand(AddressOf PortScanAction, AddressOf CanPortScanExecute)
        Dim _startSnifferCommand As New RelayCommand(AddressOf StartSnifferAction, AddressOf CanStartSnifferExecute)
        Dim _wakeOnLanPacketCommand As New RelayCommand(AddressOf WakeOnLanPacketAction, AddressOf CanWakeOnLanExecute)
        Dim _hibernateCommand As New RelayCommand(AddressOf HibernateAction, AddressOf CanHibernateExecute)
        Dim _logoffCommand As New RelayCommand(AddressOf LogoffAction, AddressOf CanLogoffExecute)
        ''' <summary>
        ''' The normal reboot and its three variants (safe mode, safe mode with command prompt, last
        ''' known good) all use CanRebootExecute.
        ''' </summary>
        Dim _rebootCommand As New RelayCommand(AddressOf RebootAction, AddressOf CanRebootExecute)
        Dim _rebootToSafeModeCommand As New RelayCommand(AddressOf RebootToSafeModeAction, AddressOf CanRebootExecute)
        Dim _rebootToSafeModeCommandPromptCommand As New RelayCommand(AddressOf RebootToSafeModeCommandPromptAction, AddressOf CanRebootExecute)
        Dim _lastKnownGoodCommand As New RelayCommand(AddressOf LastKnownGoodAction, AddressOf CanRebootExecute)
        Dim _suspendCommand As New RelayCommand(AddressOf SuspendAction, AddressOf CanSuspendExecute)
        Dim _shutdownCommand As New RelayCommand(AddressOf ShutdownAction, AddressOf CanShutdownExecute)
        ''' <summary>
        ''' Forcing an agent update and uninstalling share the CanUpdateAgentExecute check, so
        ''' widening it for one widens it for the other.
        ''' </summary>
        Dim _forceRemoteToUpdateCommand As New RelayCommand(AddressOf ForceRemoteToUpdateAction, AddressOf CanUpdateAgentExecute)
        Dim _sendEvvaLinErrorLogCommand As New RelayCommand(AddressOf SendEvvaLinErrorLogAction, AddressOf CanSendEvvaLinErrorLogExecute)
        Dim _uninstallEvvaLinCommand As New RelayCommand(AddressOf UninstallEvvaLinAction, AddressOf CanUpdateAgentExecute)
        Dim _restartEvvaLinAgentCommand As New RelayCommand(AddressOf RestartEvvaLinAgentAction, AddressOf CanRestartEvvaLinAgentExecute)
        Dim _updatePluginsCommand As New RelayCommand(AddressOf UpdatePluginsAction, AddressOf CanUpdatePluginsExecute)
        Dim _tracingCommand As New RelayCommand(AddressOf TracingAction, AddressOf CanTracingExecute)
        Dim _disableCollectionCommand As New RelayCommand(AddressOf DisableCollectionAction)
        Dim _enableCollectionCommand As New RelayCommand(AddressOf EnableCollectionAction)
        Dim _probeFasTalkCommand As New RelayCommand(AddressOf ProbeFasTalkAction)
        Dim _purgeDevicesCommand As New RelayCommand(AddressOf PurgeDevicesAction)
        Dim _pushEvvaLinToPCCommand As New RelayCommand(AddressOf PushEvvaLinToPCAction)
        Dim _refreshConfigurationCommand As New RelayCommand(AddressOf RefreshConfigurationAction)
        Dim _refreshPushInstallerCommand As New RelayCommand(AddressOf RefreshPushInstallerAction)
        Dim _startNetworkScanCommand As New RelayCommand(AddressOf StartNetworkScanAction)
        Dim _ForceDetectionCommand As New RelayCommand(AddressOf ForceDetectionAction)
        Dim _traceDumpCommand As New RelayCommand(AddressOf TraceDumpAction)
        Dim _probeTracingCommand As New RelayCommand(AddressOf ProbeTracingAction)
        Dim _pluginComputerCommand As New RelayCommand(AddressOf PluginComputerCommandAction)
        Dim _customCommandCommand As New RelayCommand(AddressOf CustomCommandAction)
        Dim _runScriptCommand As New RelayCommand(AddressOf RunScriptAction)
        Dim myShowDataviewCommand As New RelayCommand(AddressOf ShowDataviewAction)
        ''' <summary>
        ''' The legacy redirector start has its own can-execute check, separate from the
        ''' BackingRedirectorCommand lookup above.
        ''' </summary>
        Dim _legacyStartRedirectorCommand As New RelayCommand(AddressOf LegacyStartRedirectorAction, AddressOf LegacyStartRedirectorCanExecute)
        Dim _openReportCommand As New RelayCommand(AddressOf OpenReportAction)
        Dim _fasTalkCommand As New RelayCommand(AddressOf FasTalkAction)
        Dim _setMaintenanceModeCommand As New RelayCommand(AddressOf SetMaintenanceModeAction)
        Dim _clearMaintenanceModeCommand As New RelayCommand(AddressOf ClearMaintenanceModeAction)
        Dim _createTicketCommand As New RelayCommand(AddressOf CreateTicketAction)
        Dim _customMenuCommand As New RelayCommand(AddressOf CustomMenuAction)

#End Region

#Region " Methods "

        ''' <summary>
        ''' Returns menu items for custom-menu plugins at one fixed menu location, filtered by the
        ''' current user's permissions and, when a plugin supports it, by the first target computer.
        ''' </summary>
        Public Function BuildPluginComputerMenuOptions() As IEnumerable(Of IContextMenuBaseItem)
            ' The submenu is only a container; its children are returned and the submenu object
            ' itself is discarded.
            Dim subMenu As IContextSubMenu = ContextSubMenu.CreateLocalizedSubMenu("", "")
            ' Outside the Try block: First() throws InvalidOperationException if Targets is empty,
            ' and that exception reaches the caller.
            Dim computerId As Integer = Targets.First().TargetId

            Try
                For Each customMenu As ICustomMenu In objPlugin.CustomMenuPlugin.Values
                    ' Plugins registered for any other menu location are skipped.
                    If customMenu.MenuLocation = CType(38, MenuLocations) Then
                        ' Builds a comma-separated list of the user's class IDs for the plugin
                        ' permission checks. It is rebuilt for each matching plugin, and the value
                        ' is the same every time.
                        Dim userClasses As String = SqlHelper.IntegerListToCSV(g_Permissions.User.UserClasses)
                        ' First filter: the plugin decides from the user's command level, low
                        ' permission value and class list. Plugins that refuse are never asked
                        ' about the computer.
                        If customMenu.ShowMenu(g_Permissions.User.CommandLevel, g_Permissions.UserPermissionLow, userClasses) Then
                            Dim menuText As String = customMenu.MenuText
                            Dim customMenu2 As ICustomMenu2 = TryCast(customMenu, ICustomMenu2)
                            ' OrElse short-circuits, so a plugin without ICustomMenu2 is added
                            ' once the first check passes. For an ICustomMenu2 plugin, AndAlso
                            ' calls IsEnabled only after the computer-specific ShowMenu returns
                            ' True.
                            If customMenu2 Is Nothing OrElse (customMenu2.ShowMenu(g_Permissions.User.CommandLevel, userClasses, computerId) AndAlso customMenu2.IsEnabled(computerId)) Then
                                ' The command parameter joins menu text and GUID with a null
                                ' character. For example, text "Scan" and GUID "abc" give "Scan" &
                                ' vbNullChar & "abc". All items share PluginComputerCommand.
                                subMenu.AddMenuItem(menuText, PluginComputerCommand, customMenu.MenuText & vbNullChar & customMenu.MenuGUID)
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception
            End Try

            ' Returns only the items added above; if no plugin qualifies, the result has no
            ' entries.
            Return subMenu.Children
        End Function

#End Region

    End Class

End Namespace
