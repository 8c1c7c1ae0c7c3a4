' Backs the maximized services tile for one computer: it loads that computer's service list and
' last services-inventory time, exposes counts, filters and selection state to the view, and turns
' user actions into published messages. Loaded data is cached in dictionaries keyed by ObjectId,
' so each computer is read once and reloaded only when SetProperties is asked for new data. Start,
' stop, restart, startup-type and monitor actions publish one message per selected service through
' MessagingService. Blacklist actions publish internal messages and flip the local Blacklisted
' flag at once. Preamble builds the context menu, which GetContextMenuItems then returns, so
' Preamble has to run first for the menu to match current permissions.
Imports System.Collections.ObjectModel
Imports System.Windows.Input
Imports DevExpress.Data.Filtering
Imports DevExpress.Xpf.Grid
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.UnitOfWork
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Controls
Imports IxbeDor.Interfaces
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Attributes
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.Localization
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Constants
Imports MireVia.MessagingService.InternalCommands
Imports MireVia.MessagingService.InternalCommands.Monitor
Imports MireVia.MessagingService.InternalCommands.RemoteCommand
Imports MireVia.MessagingService.InternalCommands.Service
Imports MireVia.MessagingService.Interfaces
Imports MireVia.MessagingService.RemoteCommands
Imports Interfaces
Imports MireVia.ViewModels.Tiles.Data
Namespace ComputerScreen.ViewModels.Tiles.Data.Maximized
Partial Public Class ServicesMaximizedDataTileViewModel
    Inherits ComputerScreenMaximizedDataTileViewModelBase
    Implements IGridControlMenuProvider

    ''' <summary>
    ''' Registers once for ModifiedMessage under each of the StartService and StopService token
    ''' pairs, both routed to ReceivedModifiedCommand. A second registration with no token list is
    ''' routed to ReceivedResendServicesMessage.
    ''' </summary>
    Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
        MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)

        ' Each token list pairs the command name with the Computer target type, e.g.
        ' {"StartService", "Computer"}.
        For Each remoteCommand As modEnums.RemoteCommandIDs In {ManagedEnums.RemoteCommandIDs.StartService, ManagedEnums.RemoteCommandIDs.StopService}
            MessagingService.Register(Of ModifiedMessage)(Me, New List(Of String) From {remoteCommand.ToString(), TargetTypes.Computer.ToString()}, AddressOf ReceivedModifiedCommand)
        Next

        MessagingService.Register(Of ModifiedMessage)(Me, Nothing, AddressOf ReceivedResendServicesMessage)
    End Sub

    ''' <summary>
    ''' Holds command ids from the service actions; each action adds only the id of the command sent
    ''' for the last selected service.
    ''' </summary>
    Private _remoteCommandHistory As New List(Of Long)


    ''' <summary>
    ''' The services view starts selected, matching the default filter that hides kernel drivers.
    ''' </summary>
    Private _allServicesInitialSelectionState As Boolean = True

    Public Property AllServicesInitialSelectionState As Boolean
        Get
            Return _allServicesInitialSelectionState
        End Get
        Set
            ' Selecting this view clears the kernel-driver view, so both cannot be on together.
            ' Setting the kernel-driver view does not clear this one in turn.
            If Value AndAlso KernelDriversInitialSelectionState Then
                KernelDriversInitialSelectionState = False
            End If
            SetProperty(_allServicesInitialSelectionState, Value, NameOf(AllServicesInitialSelectionState))
        End Set
    End Property

    Private _stoppedServicesInitialSelectionState As Boolean = False

    Public Property StoppedServicesInitialSelectionState As Boolean
        Get
            Return _stoppedServicesInitialSelectionState
        End Get
        Set
            ' Same exclusion as for the all-services view: turning this on switches the
            ' kernel-driver view off.
            If Value AndAlso KernelDriversInitialSelectionState Then
                KernelDriversInitialSelectionState = False
            End If
            SetProperty(_stoppedServicesInitialSelectionState, Value, NameOf(StoppedServicesInitialSelectionState))
        End Set
    End Property

    Private _blacklistedServicesInitialSelectionState As Boolean = False

    Public Property BlacklistedServicesInitialSelectionState As Boolean
        Get
            Return _blacklistedServicesInitialSelectionState
        End Get
        Set
            ' Same exclusion as for the other service views.
            If Value AndAlso KernelDriversInitialSelectionState Then
                KernelDriversInitialSelectionState = False
            End If
            SetProperty(_blacklistedServicesInitialSelectionState, Value, NameOf(BlacklistedServicesInitialSelectionState))
        End Set
    End Property

    Private _kernelDriversInitialSelectionState As Boolean = False

    Public Property KernelDriversInitialSelectionState As Boolean
        Get
            Return _kernelDriversInitialSelectionState
        End Get
        Set
            ' The two blacklist permission properties read this flag, so bindings on them are told
            ' to re-read whenever it changes.
            SetProperty(_kernelDriversInitialSelectionState, Value, NameOf(KernelDriversInitialSelectionState))
            NotifyPropertyChanged(NameOf(CanBlacklistServicePermission))
            NotifyPropertyChanged(NameOf(CanUnenforceBlacklistPermission))
        End Set
    End Property


    ''' <summary>
    ''' The default filter shows only rows whose KernelDriver is False; FilterServicesAction
    ''' restores it for an empty or unknown filter.
    ''' </summary>
    Private _servicesFilterCriteria As CriteriaOperator = New BinaryOperator("KernelDriver", False, BinaryOperatorType.Equal)

    Public Property ServicesFilterCriteria As CriteriaOperator
        Get
            Return _servicesFilterCriteria
        End Get
        Set
            SetProperty(_servicesFilterCriteria, Value, NameOf(ServicesFilterCriteria))
        End Set
    End Property


    Private _canCreateMonitor As Boolean = True

    ''' <summary>
    ''' Asked afresh on each read of CanCreateMonitor, so a permission change takes effect without
    ''' resetting the flag.
    ''' </summary>
    Private Function CheckMonitorPermission() As Boolean
        Return UtilityMethods.CheckComputerPermission(PermissionsManager.ComputerPermissions.CreateMonitors, ObjectId)
    End Function

    Public Property CanCreateMonitor As Boolean
        Get
            ' True only when the current filter allows monitors and the user has CreateMonitors
            ' permission on this computer.
            Return _canCreateMonitor AndAlso CheckMonitorPermission()
        End Get
        Set
            SetProperty(_canCreateMonitor, Value, NameOf(CanCreateMonitor))
        End Set
    End Property


    ''' <summary>
    ''' The grid's selected rows. Every service action and CanExecute check iterates this
    ''' collection.
    ''' </summary>
    Private _selection As New ObservableCollection(Of ServiceViewModel)

    Public ReadOnly Property Selection As ObservableCollection(Of ServiceViewModel)
        Get
            Return _selection
        End Get
    End Property

    ''' <summary>
    ''' A placeholder returned by ServiceDetails so the detail panel always has an object to bind
    ''' to.
    ''' </summary>
    Private ReadOnly EmptySelection As New ServiceViewModel() With {
        .Description = "(No service selected)",
        .Path = "(No service selected)"
    }

    Public ReadOnly Property ServiceDetails As ServiceViewModel
        Get
            ' With several rows selected, details show the first item in selection order.
            If Selection.Count = 0 Then
                Return EmptySelection
            Else
                Return Selection.First()
            End If
        End Get
    End Property

    Private Function CanBlacklistService(param As Object) As Boolean
        ' Enabled when at least one selected row is neither blacklisted nor a kernel driver. E.g.
        ' selecting one blacklisted service and one that is not still enables it, if the user has
        ' the permission.
        If Selection IsNot Nothing AndAlso Selection.Any(Function(s) Not s.Blacklisted AndAlso Not s.KernelDriver) Then
            Return CanBlacklistServicePermission
        End If
        Return False
    End Function

    Private Function CanUnenforceBlacklist(param As Object) As Boolean
        ' Enabled if any selected row is blacklisted, then gated by the permission property.
        If Selection IsNot Nothing AndAlso Selection.Any(Function(s) s.Blacklisted) Then
            Return CanUnenforceBlacklistPermission
        End If
        Return False
    End Function


    Public ReadOnly Property CanAutoService As Boolean
        Get
            If Selection IsNot Nothing Then
                ' True if any selected service's Startup is not exactly "Auto"; an empty selection
                ' gives False. E.g. selecting two "Auto" services gives False, while adding a
                ' "Manual" one gives True.
                Return Selection.Any(Function(s) Not s.Startup = "Auto")
            End If
            Return False
        End Get
    End Property


    Public ReadOnly Property CanManualService As Boolean
        Get
            If Selection IsNot Nothing Then
                ' Same rule against "Manual": enabled only if some selected service would change.
                Return Selection.Any(Function(s) Not s.Startup = "Manual")
            End If
            Return False
        End Get
    End Property


    Public ReadOnly Property CanDisable As Boolean
        Get
            If Selection IsNot Nothing Then
                ' Same rule against "Disabled".
                Return Selection.Any(Function(s) Not s.Startup = "Disabled")
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property CanResendInventoryPermission As Boolean
        Get
            ' Needs both the ComputerFunctions right on this computer and permission for the
            ' RequestServices remote command.
            Return g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ComputerFunctions, ObjectId) AndAlso g_CommandSec.CheckCommand(ManagedEnums.RemoteCommandIDs.RequestServices)
        End Get
    End Property

    Public ReadOnly Property CanStartServicePermission As Boolean
        Get
            ' Needs computer access plus permission for the StartService command.
            Return g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ComputerFunctions, ObjectId) AndAlso g_CommandSec.CheckCommand(ManagedEnums.RemoteCommandIDs.StartService)
        End Get
    End Property

    Public ReadOnly Property CanStopServicePermission As Boolean
        Get
            ' Needs computer access plus permission for the StopService command. Preamble also
            ' uses it to decide whether to show the startup-type submenu.
            Return g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ComputerFunctions, ObjectId) AndAlso g_CommandSec.CheckCommand(ManagedEnums.RemoteCommandIDs.StopService)
        End Get
    End Property

    Public ReadOnly Property CanRestartServicePermission As Boolean
        Get
            ' Restart is gated by the StartService command permission.
            Return g_Permissions.ComputerAccess(PermissionsManager.ComputerPermissions.ComputerFunctions, ObjectId) AndAlso g_CommandSec.CheckCommand(ManagedEnums.RemoteCommandIDs.StartService)
        End Get
    End Property

    Public ReadOnly Property CanBlacklistServicePermission As Boolean
        Get
            ' A system-wide right, forced to False while the kernel-driver view is active. This is
            ' why the KernelDriversInitialSelectionState setter raises a change for it.
            Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanBlacklistServices) AndAlso Not KernelDriversInitialSelectionState
        End Get
    End Property

    Public ReadOnly Property CanUnenforceBlacklistPermission As Boolean
        Get
            ' Same rule as blacklisting: kernel drivers are never offered for clearing.
            Return g_Permissions.SystemAccess(PermissionsManager.UserPermissions.CanBlacklistServices) AndAlso Not KernelDriversInitialSelectionState
        End Get
    End Property


    <DataboundViewProperty>
    Public ReadOnly Property Services As ObservableCollection(Of ServiceViewModel)
        Get
            ' Returns Nothing until SetProperties has cached a list for the current ObjectId.
            If _services.ContainsKey(ObjectId) Then
                Return _services(ObjectId)
            End If
            Return Nothing
        End Get
    End Property


    <DataboundViewProperty>
    Public ReadOnly Property ServicesCount As Integer
        Get
            If Services IsNot Nothing Then
                ' Kernel drivers are excluded from the services count. Returning Nothing from an
                ' Integer property yields 0 when no list is loaded.
                Return Services.Where(Function(s) Not s.KernelDriver).Count()
            End If
            Return Nothing
        End Get
    End Property


    <DataboundViewProperty>
    Public ReadOnly Property StoppedServicesCount As Integer
        Get
            If Services IsNot Nothing Then
                ' The state comparison is case-insensitive here because State is lower-cased
                ' first. A Nothing State would throw.
                Return Services.Where(Function(s) s.State.ToLowerInvariant() = "stopped" AndAlso Not s.KernelDriver).Count()
            End If
            Return Nothing
        End Get
    End Property


    <DataboundViewProperty>
    Public ReadOnly Property BlacklistedServicesCount As Integer
        Get
            If Services IsNot Nothing Then
                ' Counts blacklisted non-driver services whether or not they are enforced. The
                ' "blacklisted" filter, by contrast, also requires Enforced.
                Return Services.Where(Function(s) s.Blacklisted AndAlso Not s.KernelDriver).Count()
            End If
            Return Nothing
        End Get
    End Property


    <DataboundViewProperty>
    Public ReadOnly Property KernelDriverCount As Integer
        Get
            If Services IsNot Nothing Then
                ' Drivers only; 0 when no list is loaded.
                Return Services.Where(Function(s) s.KernelDriver).Count()
            End If
            Return Nothing
        End Get
    End Property


    <DataboundViewProperty>
    Public ReadOnly Property InventoryDate As String
        Get
            If _inventoryDates.ContainsKey(ObjectId) Then
                Dim t = _inventoryDates(ObjectId)
                ' Shows "--" when no date was cached, when the cached value is Nothing, or when it
                ' equals the default Date value.
                If t Is Nothing OrElse t.Value = Nothing Then
                    Return "--"
                Else
                    ' Otherwise the text is the elapsed time between the value of
                    ' modUtil.LTNow(True) and the last inventory run, formatted by UtilityMethods.
                    Return UtilityMethods.TimeDifferenceInMinsHoursDays(modUtil.LTNow(True), t.Value)
                End If
            Else
                Return "--"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caches a service list per computer id, so switching ObjectId back to a computer reuses its
    ''' earlier load.
    ''' </summary>
    <DataTileBackingField>
    Private _services As IDictionary(Of Integer, ObservableCollection(Of ServiceViewModel)) = New Dictionary(Of Integer, ObservableCollection(Of ServiceViewModel))()

    ''' <summary>
    ''' Last services-inventory run time per computer id, filled alongside _services in
    ''' SetProperties.
    ''' </summary>
    <DataTileBackingField>
    Private _inventoryDates As IDictionary(Of Integer, DateTime?) = New Dictionary(Of Integer, DateTime?)()

    Private _resendServicesCommand As ICommand = New RelayCommand(AddressOf ResendServicesAction)


    Public ReadOnly Property ResendServicesCommand As ICommand
        Get
            Return _resendServicesCommand
        End Get
    End Property

    ''' <summary>
    ''' Asks the agent to resend the services inventory. The refreshed data arrives later through
    ''' ReceivedResendServicesMessage, not through this call.
    ''' </summary>
    Private Sub ResendServicesAction(Param As Object)
        DataAccessDate = Now
        Dim command As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(ObjectId, TargetTypes.Computer, ManagedEnums.InventoryTypes.Services)
        MessagingService.Publish(command)
    End Sub

    Private _startServiceCommand As ICommand = New RelayCommand(AddressOf StartServiceAction, AddressOf CanStartService)


    Public ReadOnly Property StartServiceCommand As ICommand
        Get
            Return _startServiceCommand
        End Get
    End Property

    Private Sub StartServiceAction(param As Object)
        ' Nothing is sent unless the user answers Yes to the confirmation.
        If DialogService.ShowDialog(LocalizationService.Instance.GetString("ServicesTile", "StartServicesMessage"), LocalizationService.Instance.GetString("ServicesTile", "StartServicesTitle"), IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
            For Each service As ServiceViewModel In Selection
                ' Sends one start command per selected service, addressed by service name, to this
                ' computer.
                Dim command As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateStartServiceRemoteCommandMessage(ObjectId, TargetTypes.Computer, service.Name)
                MessagingService.Publish(command)

                ' Only the last service's command id is recorded. The check is by reference
                ' against the final item of Selection.
                If service Is Selection.Last() Then
                    _remoteCommandHistory.Add(command.CommandId)
                End If
            Next
        End If
    End Sub

    Private Function CanStartService(param As Object) As Boolean
        ' Enabled if any selected service's State is not exactly "Running", then gated by the
        ' start permission.
        If Selection IsNot Nothing AndAlso Selection.Any(Function(s) s.State <> "Running") Then
            Return CanStartServicePermission
        End If
        Return False
    End Function


    Private _stopServiceCommand As ICommand = New RelayCommand(AddressOf StopServiceAction, AddressOf CanStopService)


    Public ReadOnly Property StopServiceCommand As ICommand
        Get
            Return _stopServiceCommand
        End Get
    End Property

    Private Sub StopServiceAction(Param As Object)
        ' Uses the same confirm-then-send-per-service pattern as StartServiceAction, with stop
        ' commands.
        If DialogService.ShowDialog(LocalizationService.Instance.GetString("ServicesTile", "StopServicesMessage"), LocalizationService.Instance.GetString("ServicesTile", "StopServicesTitle"), IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
            For Each service As ServiceViewModel In Selection
                Dim command As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateStopServiceRemoteCommandMessage(ObjectId, TargetTypes.Computer, service.Name)
                MessagingService.Publish(command)

                If service Is Selection.Last() Then
                    _remoteCommandHistory.Add(command.CommandId)
                End If
            Next
        End If
    End Sub

    Private Function CanStopService(param As Object) As Boolean
        ' Enabled if any selected service's State is not exactly "Stopped".
        If Selection IsNot Nothing AndAlso Selection.Any(Function(s) s.State <> "Stopped") Then
            Return CanStopServicePermission
        End If
        Return False
    End Function


    ''' <summary>
    ''' Created without a CanExecute function, unlike the start and stop commands.
    ''' </summary>
    Private _restartServiceCommand As ICommand = New RelayCommand(AddressOf RestartServiceAction)

    Public ReadOnly Property RestartServiceCommand As ICommand
        Get
            Return _restartServiceCommand
        End Get
    End Property

    Private Sub RestartServiceAction(Param As Object)
        ' The confirmation uses the RestartServicesMessage key for both the message and the title.
        If DialogService.ShowDialog(LocalizationService.Instance.GetString("ServicesTile", "RestartServicesMessage"), LocalizationService.Instance.GetString("ServicesTile", "RestartServicesMessage"), IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
            For Each service As ServiceViewModel In Selection
                Dim command As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateRestartServiceRemoteCommandMessage(ObjectId, TargetTypes.Computer, service.Name)
                MessagingService.Publish(command)

                If service Is Selection.Last() Then
                    _remoteCommandHistory.Add(command.CommandId)
                End If
            Next
        End If
    End Sub

    Private _disableServiceCommand As ICommand = New RelayCommand(AddressOf DisableServiceAction, AddressOf CanDisableService, Nothing, False, Nothing)

    Public ReadOnly Property DisableServiceCommand As ICommand
        Get
            Return _disableServiceCommand
        End Get
    End Property

    ''' <summary>
    ''' Unlike start, stop and restart, the startup-type changes send without a confirmation dialog.
    ''' </summary>
    Private Sub DisableServiceAction(Param As Object)
        For Each service As ServiceViewModel In Selection
            ' The command goes out for every selected service, including ones already Disabled;
            ' CanDisable only requires one to differ.
            Dim command As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateDisableServiceRemoteCommandMessage(ObjectId, TargetTypes.Computer, service.Name)
            MessagingService.Publish(command)

            If service Is Selection.Last() Then
                _remoteCommandHistory.Add(command.CommandId)
            End If
        Next
    End Sub

    Private Function CanDisableService(param As Object) As Boolean
        ' Delegates to CanDisable, so an empty selection disables the command.
        Return Me.CanDisable
    End Function


    Private _setAsAutoStartServiceCommand As ICommand = New RelayCommand(AddressOf SetAsAutoStartServiceAction, AddressOf CanSetAsAutoStart, Nothing, False, Nothing)

    Public ReadOnly Property SetAsAutoStartServiceCommand As ICommand
        Get
            Return _setAsAutoStartServiceCommand
        End Get
    End Property

    Private Sub SetAsAutoStartServiceAction(Param As Object)
        For Each service As ServiceViewModel In Selection
            ' Sends an auto-start command for each selected service, whatever its current Startup
            ' value.
            Dim command As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateAutoStartServiceRemoteCommandMessage(ObjectId, TargetTypes.Computer, service.Name)
            MessagingService.Publish(command)

            If service Is Selection.Last() Then
                _remoteCommandHistory.Add(command.CommandId)
            End If
        Next
    End Sub

    Private Function CanSetAsAutoStart(param As Object) As Boolean
        ' Delegates to CanAutoService.
        Return Me.CanAutoService
    End Function


    Private _setAsManualServiceCommand As ICommand = New RelayCommand(AddressOf SetAsManualServiceAction, AddressOf CanSetAsManualService, Nothing, False, Nothing)

    Public ReadOnly Property SetAsManualServiceCommand As ICommand
        Get
            Return _setAsManualServiceCommand
        End Get
    End Property

    Private Sub SetAsManualServiceAction(Param As Object)
        For Each service As ServiceViewModel In Selection
            ' Sends a manual-start command for each selected service, following the same
            ' per-service pattern.
            Dim command As IRemoteCommandMessage = RemoteCommandMessageEncoder.CreateManualServiceRemoteCommandMessage(ObjectId, TargetTypes.Computer, service.Name)
            MessagingService.Publish(command)

            If service Is Selection.Last() Then
                _remoteCommandHistory.Add(command.CommandId)
            End If
        Next
    End Sub

    Private Function CanSetAsManualService(param As Object) As Boolean
        ' Delegates to CanManualService.
        Return Me.CanManualService
    End Function


    Private _blacklistServiceCommand As ICommand = New RelayCommand(AddressOf BlacklistServiceAction, AddressOf CanBlacklistService)

    Public ReadOnly Property BlacklistServiceCommand As ICommand
        Get
            Return _blacklistServiceCommand
        End Get
    End Property

    Private Sub BlacklistServiceAction(Param As Object)
        For Each service As ServiceViewModel In Selection
            ' Handles rows that are not blacklisted yet, and blacklisted rows that are not
            ' enforced and not kernel drivers. `Or` evaluates both sides. E.g. a blacklisted,
            ' enforced row is skipped, while a blacklisted, unenforced service is sent again.
            If Not service.Blacklisted Or (service.Blacklisted AndAlso Not service.Enforced AndAlso Not service.KernelDriver) Then
                ' The service's Description is passed in two argument positions.
                Dim obj As IInternalCommandMessage = New BlackListMessage(service.Id, service.Name, service.Description, True, service.Description)
                MessagingService.Publish(obj)
                ' The local flag is set right after publishing, without waiting for a reply, so
                ' the counts and CanExecute checks change at once.
                service.Blacklisted = True
            End If
        Next
    End Sub


    Private _unenforceBlacklistedServiceCommand As ICommand = New RelayCommand(AddressOf UnenforceBlacklistedServiceAction, AddressOf CanUnenforceBlacklist)

    Public ReadOnly Property UnenforceBlacklistedServiceCommand As ICommand
        Get
            Return _unenforceBlacklistedServiceCommand
        End Get
    End Property

    Private Sub UnenforceBlacklistedServiceAction(Parama As Object)
        For Each service As ServiceViewModel In Selection
            If service.Blacklisted Then
                ' The message carries only the service name.
                Dim obj As IInternalCommandMessage = New UnenforceBlacklistedMessage(service.Name)
                MessagingService.Publish(obj)
                ' Clears the local flag immediately, mirroring BlacklistServiceAction.
                service.Blacklisted = False
            End If
        Next
    End Sub

    Private _filterServicesCommand As ICommand = New RelayCommand(AddressOf FilterServicesAction)


    Public ReadOnly Property FilterServicesCommand As ICommand
        Get
            Return _filterServicesCommand
        End Get
    End Property

    Private Sub FilterServicesAction(param As Object)
        ' The parameter must be a String or Nothing, or DirectCast throws. Nothing or "" resets to
        ' the default services filter.
        If param Is Nothing OrElse String.IsNullOrEmpty(DirectCast(param, String)) Then
            ServicesFilterCriteria = New BinaryOperator("KernelDriver", False, BinaryOperatorType.Equal)
            CanCreateMonitor = True
            Return
        End If

        ' Matching is case-insensitive, so "Kernel Driver" and "kernel driver" behave alike.
        Select Case DirectCast(param, String).ToLowerInvariant()
            Case "stopped"
                ' The `And` operator on CriteriaOperator combines the two conditions into one
                ' group, so rows must be stopped non-drivers.
                ServicesFilterCriteria = New BinaryOperator("State", "Stopped", BinaryOperatorType.Like) And New BinaryOperator("KernelDriver", False, BinaryOperatorType.Equal)
                CanCreateMonitor = True
            Case "kernel driver"
                ' The driver view shows drivers only and turns off monitor creation, which also
                ' hides the menu entry and disables CreateMonitorCommand.
                ServicesFilterCriteria = New BinaryOperator("KernelDriver", True, BinaryOperatorType.Equal)
                CanCreateMonitor = False
            Case "blacklisted"
                ' Shows only enforced blacklisted services, so BlacklistedServicesCount can be
                ' higher than the rows shown.
                ServicesFilterCriteria = New BinaryOperator("Blacklisted", True, BinaryOperatorType.Equal) And New BinaryOperator("Enforced", True, BinaryOperatorType.Equal) And New BinaryOperator("KernelDriver", False, BinaryOperatorType.Equal)
                CanCreateMonitor = True
            Case Else
                ' Any unrecognised value falls back to the default filter.
                ServicesFilterCriteria = New BinaryOperator("KernelDriver", False, BinaryOperatorType.Equal)
                CanCreateMonitor = True
        End Select
    End Sub

    Private _filterStoppedAutoServicesCommand As ICommand = New RelayCommand(AddressOf FilterStoppedAutoServicesAction)

    Public ReadOnly Property FilterStoppedAutoServicesCommand As ICommand
        Get
            Return _filterStoppedAutoServicesCommand
        End Get
    End Property

    Private Sub FilterStoppedAutoServicesAction(sender As Object)
        ' Shows non-driver services set to auto start that are stopped and not enforced.
        ServicesFilterCriteria = New BinaryOperator("Startup", "auto", BinaryOperatorType.Like) And New BinaryOperator("State", "Stopped", BinaryOperatorType.Like) And New BinaryOperator("Enforced", False, BinaryOperatorType.Equal) And New BinaryOperator("KernelDriver", False, BinaryOperatorType.Equal)
        ' Setting this flag also clears the kernel-driver view through that property's setter.
        StoppedServicesInitialSelectionState = True
    End Sub


    Private _filterBlacklistedRunningServicesCommand As ICommand = New RelayCommand(AddressOf FilterBlacklistedRunningServicesAction)

    Public ReadOnly Property FilterBlacklistedRunningServicesCommand As ICommand
        Get
            Return _filterBlacklistedRunningServicesCommand
        End Get
    End Property

    Private Sub FilterBlacklistedRunningServicesAction(sender As Object)
        ' Shows enforced blacklisted non-driver services whose state matches "Running".
        ServicesFilterCriteria = New BinaryOperator("Blacklisted", True, BinaryOperatorType.Equal) And New BinaryOperator("State", "Running", BinaryOperatorType.Like) And New BinaryOperator("Enforced", True, BinaryOperatorType.Equal) And New BinaryOperator("KernelDriver", False, BinaryOperatorType.Equal)
        ' Marks the blacklisted view as selected, which clears the kernel-driver view.
        BlacklistedServicesInitialSelectionState = True
    End Sub

    Private _serviceSelectionChangedCommand As ICommand = New RelayCommand(AddressOf ServiceSelectionChangedAction)

    Public ReadOnly Property ServiceSelectionChangedCommand As ICommand
        Get
            Return _serviceSelectionChangedCommand
        End Get
    End Property

    Private Sub ServiceSelectionChangedAction(Param As Object)
        ' Raises change notifications by name so bindings re-read the detail panel and the listed
        ' names after the grid selection changes.
        For Each propertyName In {NameOf(ServiceDetails), NameOf(CanStartService), NameOf(CanStopService), NameOf(CanDisableService)}
            NotifyPropertyChanged(propertyName)
        Next
    End Sub

    ''' <summary>
    ''' Its CanExecute reads CanCreateMonitor, so both the filter flag and the CreateMonitors
    ''' permission apply.
    ''' </summary>
    Private _createMonitorCommand As ICommand = New RelayCommand(AddressOf CreateMonitorAction, Function(a) CanCreateMonitor)

    Public ReadOnly Property CreateMonitorCommand As ICommand
        Get
            Return _createMonitorCommand
        End Get
    End Property

    Private Sub CreateMonitorAction(param As Object)
        ' An empty selection shows an error and returns before any confirmation.
        If Selection.Count = 0 Then
            DialogService.ShowDialog(LocalizationService.Instance.GetString("ServicesTile", "CreateMonitorErrorMessage"), LocalizationService.Instance.GetString("ServicesTile", "CreateMonitorErrorTitle"))
            Return
        End If

        If DialogService.ShowDialog(LocalizationService.Instance.GetString("ServicesTile", "CreateMonitorConfirmationMessage"), LocalizationService.Instance.GetString("ServicesTile", "CreateMonitorConfirmationTitle"), IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
            Dim monitorIds As New List(Of Integer)
            For Each service As ServiceViewModel In Selection
                ' One monitor message is published per selected service for this computer.
                Dim command As CreateServiceMonitorMessage = New CreateServiceMonitorMessage(service.Name, ObjectId)
                MessagingService.Publish(command)

                ' The monitor id is read from the message after Publish returns and is collected
                ' for the follow-up dialog.
                monitorIds.Add(command.MonitorId)
            Next

            ' Any answer other than No opens each new monitor, one window per id, through
            ' modMain.objFrmMain.OpenWindow_Agent.
            If DialogService.ShowDialog(LocalizationService.Instance.GetString("ServicesTile", "MonitorCreatedMessage"), LocalizationService.Instance.GetString("ServicesTile", "MonitorCreatedTitle"), IDialogService.DialogButtons.YesNo) <> IDialogService.DialogResult.No Then
                For Each monitorId In monitorIds
                    modMain.objFrmMain.OpenWindow_Agent(Nothing, Nothing, monitorId)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Filled by Preamble and returned by GetContextMenuItems; it is the shared state between the
    ''' two interface calls.
    ''' </summary>
    Private _menuItems As New List(Of IContextMenuItem)

    Private Sub ReceivedResendServicesMessage(param As Object)
        ' Casts without a check, so a message of another type would throw. Any message delivered
        ' here with PartiallyCompleted status triggers a refresh, whatever its target.
        If DirectCast(param, ModifiedMessage).RemoteCommandStatus = ManagedEnums.RemoteCommandStatus.PartiallyCompleted Then
            RefreshCommand.Execute(Nothing)
        End If
    End Sub


    Public Sub Preamble() Implements IGridControlMenuProvider.Preamble
        ' Clearing first keeps repeated Preamble calls from adding duplicate entries.
        _menuItems.Clear()

        ' The startup-type submenu needs both the stop permission and a Windows computer.
        If CanStopServicePermission AndAlso GeneralComputerInfo.IsWindows Then

            Dim setServiceStartUp = New ContextMenuItem("Startup Type")
            ' Casting each command to RelayCommand only works because every command field is built
            ' as a RelayCommand.
            setServiceStartUp.Children.AddRange(
                New IContextMenuItem() {
                    New ContextMenuItem(LocalizationService.Instance.GetString("ServicesTile", "Autostart"), DirectCast(SetAsAutoStartServiceCommand, RelayCommand)),
                    New ContextMenuItem(LocalizationService.Instance.GetString("Global", "Manual"), DirectCast(SetAsManualServiceCommand, RelayCommand)),
                    New ContextMenuItem(LocalizationService.Instance.GetString("Global", "Disable"), DirectCast(DisableServiceCommand, RelayCommand))
                }, True)
            _menuItems.Add(setServiceStartUp)
        End If

        ' The permission properties decide which items appear. Whether an item is enabled is left
        ' to each command's CanExecute against the selection.
        If CanBlacklistServicePermission Then
            _menuItems.Add(New ContextMenuItem(LocalizationService.Instance.GetString("ServicesTile", "BlacklistService"), DirectCast(BlacklistServiceCommand, RelayCommand)))
        End If

        If CanUnenforceBlacklistPermission Then
            _menuItems.Add(New ContextMenuItem(LocalizationService.Instance.GetString("ServicesTile", "ClearClassification"), DirectCast(UnenforceBlacklistedServiceCommand, RelayCommand)))
        End If

        If CanStopServicePermission Then
            _menuItems.Add(New ContextMenuItem(LocalizationService.Instance.GetString("Global", "Stop"), DirectCast(StopServiceCommand, RelayCommand)))
        End If

        If CanStartServicePermission Then
            _menuItems.Add(New ContextMenuItem(LocalizationService.Instance.GetString("Global", "Start"), DirectCast(StartServiceCommand, RelayCommand)))
        End If

        If CanRestartServicePermission Then
            _menuItems.Add(New ContextMenuItem(LocalizationService.Instance.GetString("Global", "Restart"), DirectCast(RestartServiceCommand, RelayCommand)))
        End If

        ' The monitor entry disappears in the kernel-driver view, because FilterServicesAction
        ' sets CanCreateMonitor to False there.
        If CanCreateMonitor Then
            _menuItems.Add(New ContextMenuItem(LocalizationService.Instance.GetString("Global", "CreateMonitor"), DirectCast(CreateMonitorCommand, RelayCommand)))
        End If
    End Sub

    Public Function GetContextMenuItems() As IEnumerable(Of IContextMenuItem) Implements IGridControlMenuProvider.GetContextMenuItems
        ' The menu is empty while the kernel-driver view is active, even though Preamble may have
        ' built items.
        If Not KernelDriversInitialSelectionState Then
            Return _menuItems
        End If
        Return Enumerable.Empty(Of IContextMenuItem)()
    End Function

    Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
        Try
            ' Records the access time before loading, even if loading then fails.
            DataAccessDate = Date.Now

            Using unitOfWork As IUnitOfWork = GetUnitOfWork()
                '' try to get all the data we need from our data source

                If Not _services.ContainsKey(ObjectId) Then
                    ' The first visit to a computer always loads its list; later visits reload
                    ' only when getNewData is True.
                    _services.Add(ObjectId, Await GetServices(unitOfWork))
                ElseIf getNewData Then
                    _services(ObjectId) = Await GetServices(unitOfWork)
                End If

                If Not _inventoryDates.ContainsKey(ObjectId) Then
                    ' Uses the same load-once, reload-on-request rule for the last RequestServices
                    ' inventory time.
                    _inventoryDates.Add(ObjectId, Await UtilityMethods.GetLastInventoryRunDate(ObjectId, ManagedEnums.RemoteCommandIDs.RequestServices))
                ElseIf getNewData Then
                    _inventoryDates(ObjectId) = Await UtilityMethods.GetLastInventoryRunDate(ObjectId, ManagedEnums.RemoteCommandIDs.RequestServices)
                End If
            End Using
        Catch ex As Exception
            ' Exceptions are logged and swallowed, so a failed load leaves whatever was cached
            ' before.
            UtilityMethods.LogException("ServicesMaximizedTile.SetProperties", ex)
        Finally
            ' Runs in all cases, so the view re-reads its bound properties after both success and
            ' failure.
            NotifyViewPropertiesChanged()
        End Try
    End Function

    ''' <summary>
    ''' Async Sub because it is a message callback. The guards below make only a matching, partly
    ''' completed services inventory reload the data.
    ''' </summary>
    Private Async Sub ReceivedModifiedCommand(param As Object)
        Dim message = DirectCast(param, ModifiedMessage)

        ' Ignores messages for other computers.
        If message.TargetId <> ObjectId Then Return

        ' Returns for any command other than RequestServices, although it is registered under the
        ' StartService and StopService tokens.
        If message.RemoteCommandId <> ManagedEnums.RemoteCommandIDs.RequestServices Then Return

        ' Only the PartiallyCompleted status leads on to a reload.
        If message.RemoteCommandStatus <> ManagedEnums.RemoteCommandStatus.PartiallyCompleted Then Return

        ' Calls Load with both flags True.
        Await Load(True, True)
    End Sub
End Class
End Namespace
