' Provides the device side of the patch dashboard: construction, one-time setup, and the commands
' the view binds to for refreshing data, switching detail tabs and sending remote actions to the
' selected devices. The constructor stores the loading callbacks, the unit-of-work factory, the
' tree item and the filter, sets the default panel visibility, and raises a flag that
' AfterInitialCreationSetup checks so the device data is loaded only once. Each command is a
' RelayCommand field whose property hands it to the view, and whose private action runs when the
' view executes it. The device actions share one flow: they need a non-empty SelectedDevices, show
' the overlay, ask for confirmation, publish one message per device through the shared messaging
' service, and hide the overlay whatever the answer.
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.Repositories
Imports System.Windows
Imports System.Windows.Input
Imports System.Collections.ObjectModel
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Data.Access
Imports MireVia.Classes.ContextMenuHelper
Imports EvvaLinCommon.ManagedEnums
Imports MireVia.Classes.ContextMenuHelper.Interfaces
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor
Imports IxbeDor.Services
Imports System.ComponentModel
Imports MireVia.MessagingService
Imports MireVia.MessagingService.RemoteCommands
Imports MireVia.MessagingService.InternalCommands
Imports MireVia.MessagingService.InternalCommands.Plugin


Namespace ViewModels
    Partial Public Class PatchDashboardDevicesViewModel
        Inherits ViewModelBase


        ''' <summary>
        ''' Taken from the messaging service's shared Instance when the object is built, so every
        ''' command in this class publishes through that one service.
        ''' </summary>
        Private _messagingService As MireVia.MessagingService.Interfaces.IMessagingService = MessagingService.MessagingService.Instance

        Private _detailTitle As String = "Patch"
        Private _detailWindowVisibility As Visibility = Visibility.Collapsed

        Private _openDocumentationLinkCommand As ICommand = New RelayCommand(AddressOf OpenDocumentationLinkAction)
        Private myOnDemandMenuItems As New List(Of IContextMenuBaseItem)
        Private _selectedDevices As New ObservableCollection(Of PMDeviceSummaryViewModel)
        Private _computerContextMenuItems As New ObservableCollection(Of IContextMenuBaseItem)
        Private _groupDetailsVisibility As Visibility = Visibility.Collapsed
        Private _installDetailsVisibility As Visibility = Visibility.Collapsed
        Private _softwareDetailsVisibility As Visibility = Visibility.Collapsed
        Private _rebootDetailsVisibility As Visibility = Visibility.Collapsed

        Private _devicesGridIsBusy As Boolean = False
        Private _devicePatchesGridIsBusy As Boolean = False

        ''' <summary>
        ''' Read from the licence configuration once, when the object is built; a later licence
        ''' change does not update it.
        ''' </summary>
        Private _isTPPEnabled As Boolean = objConfig.IsLicensedForAppCare

        ''' <summary>
        ''' Passed to the ContextMenuHelper in the constructor, so the helper and this view model
        ''' work on the same collection instance.
        ''' </summary>
        Private _selectedComputerItems As New ObservableCollection(Of ITargetedObject)
        Private _refreshDeviceData As New RelayCommand(AddressOf RefreshDeviceDataAction)
        Private _refreshDevicePatchData As New RelayCommand(AddressOf RefreshDevicePatchDataAction)
        Private _refreshDevicePatchHistoryDataCommand As New RelayCommand(AddressOf RefreshDevicePatchHistoryDataAction)
        Private _refreshDeviceGroupData As New RelayCommand(AddressOf RefreshDeviceGroupDataAction)
        Private _changeDetailPage As New RelayCommand(AddressOf ChangeDetailPageAction)
        Private _rebootDevice As New RelayCommand(AddressOf RebootDeviceAction)
        Private _clearDayTimePatching As New RelayCommand(AddressOf ClearDayTimePatchingAction)
        Private _wakeDevice As New RelayCommand(AddressOf WakeDeviceAction)
        Private _resendPatchInventory As New RelayCommand(AddressOf ResendPatchInventoryAction)
        Private _installPatch As New RelayCommand(AddressOf InstallPatchAction)
        Private _removePatch As New RelayCommand(AddressOf RemovePatchAction)
        Private _clearFailState As New RelayCommand(AddressOf ClearFailStateAction)
        Private _openComputerScreen As New RelayCommand(AddressOf OpenComputerScreenAction)
        Private _changeComputerStage As New RelayCommand(AddressOf ChangeComputerStageAction)
        Private _changeSetPatchSetting As New RelayCommand(AddressOf ChangeSetPatchSettingAction)
        Private _loadDeviceInfo As New RelayCommand(AddressOf LoadDeviceInfoAction)
        Private _changePolicy As New RelayCommand(AddressOf ChangePolicyAction)
        Private _doDeploymentFilter As New RelayCommand(AddressOf DoDeploymentFilterAction)
        Private _loadGridMenuCommand As New RelayCommand(AddressOf LoadGridMenuAction)
        Private _openCVSSModal As New RelayCommand(AddressOf OpenCVSSModalAction)
        Private _openKBID As New RelayCommand(AddressOf OpenKBIDAction)
        Private _openPHKBID As New RelayCommand(AddressOf OpenPHKBIDAction)
        Private _openBulletin As New RelayCommand(AddressOf OpenBulletinAction)

        ''' <summary>
        ''' Any exception here is logged and shown rather than rethrown, so the object can exist
        ''' half-built. If the failure comes before the flag is set at the end, _initialSetupNeeded
        ''' keeps its default of False, and AfterInitialCreationSetup then loads nothing.
        ''' </summary>
        Sub New(ByRef UnitOfWorkFactory As IUnitOfWorkFactory, treeItem As LTTreeViewItem, currentFilter As PatchUserFilterViewModel, showLoad As Action, hideLoad As Action)

            Try
                ShowLoadAction = showLoad
                HideLoadAction = hideLoad

                _unitOfWorkFactory = UnitOfWorkFactory
                CurrentTreeItem = treeItem
                CurrentPatchFilter = currentFilter

                ' The collections are replaced here, before the CollectionChanged handler is
                ' attached below, so the handler goes on the instance that SelectedDevices returns
                ' from now on.
                SelectedDevices = New ObservableCollection(Of PMDeviceSummaryViewModel)
                SelectedPatches = New ObservableCollection(Of PMDevicePatchSummaryViewModel)
                SelectedPatchHistoryRecords = New ObservableCollection(Of PMPatchHistoryViewModel)
                PatchesChecked = True
                DevicePatchesVisibility = Visibility.Visible
                PatchHistoryVisibility = Visibility.Collapsed
                WULVisibility = Visibility.Collapsed
                GroupsVisibility = Visibility.Collapsed

                ' Built from _selectedComputerItems and the factory stored just above, so it must
                ' come after _unitOfWorkFactory is assigned.
                _contextMenuHelper = New ContextMenuHelper(_selectedComputerItems, _unitOfWorkFactory)

                AddHandler SelectedDevices.CollectionChanged, AddressOf SelectedDevicesCollectionChanged

                ' Built from the constructor's own factory argument, and starts hidden because the
                ' device patches tab (index 0) is the default detail page.
                PJIVM = New PatchJobInfoPanelViewModel(UnitOfWorkFactory)
                PJIVM.PatchJobsVisibility = Visibility.Collapsed

                ' Set last, so the flag is only raised if every step above ran without an
                ' exception.
                _initialSetupNeeded = True
            Catch ex As Exception
                LogExceptionAndShowMessage("Constructing device view", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try

        End Sub

#Region "Other Methods"


        ''' <summary>
        ''' Called after construction to do the expensive loads. The _initialSetupNeeded flag makes
        ''' later calls do nothing, and the hide-load callback at the end runs in every case, even
        ''' after an exception or when no setup was needed, so the loading indicator is always
        ''' cleared.
        ''' </summary>
        Public Sub AfterInitialCreationSetup()
            Try
                If _initialSetupNeeded Then
                    BuildDeviceCollection()
                    ' Called with Nothing as the parameter, the same way the view would run the
                    ' load-device-info command.
                    LoadDeviceInfoAction(Nothing)
                    SetComplianceFormat()
                    SoftwareEnabled = objConfig.IsLicensedForAppCare
                    ' ApprovalEnabled simply follows whether the user holds the patch filter
                    ' management permission.
                    If g_Permissions.SystemAccess(UserPermissions.Patch_Management_Filter_Manage) Then
                        ApprovalEnabled = True
                    Else
                        ApprovalEnabled = False
                    End If
                    _initialSetupNeeded = False
                End If
            Catch ex As Exception
                LogExceptionAndShowMessage("Initializing device view", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
            _hideLoadAction.Invoke()
        End Sub

#Region "Commands"

        Public ReadOnly Property RefreshDeviceDataCommand As ICommand
            Get
                Return _refreshDeviceData
            End Get
        End Property

        ''' <summary>
        ''' The command parameter is ignored; a refresh always rebuilds the whole device list.
        ''' </summary>
        Private Sub RefreshDeviceDataAction(prop As Object)
            BuildDeviceCollection()
        End Sub


        Public ReadOnly Property RefreshDevicePatchDataCommand As ICommand
            Get
                Return _refreshDevicePatchData
            End Get
        End Property

        Private Sub RefreshDevicePatchDataAction(prop As Object)
            BuildDevicePatchCollection()
        End Sub

        Public ReadOnly Property RefreshDevicePatchHistoryCommand As ICommand
            Get
                Return _refreshDevicePatchHistoryDataCommand
            End Get
        End Property

        Private Sub RefreshDevicePatchHistoryDataAction(param As Object)
            BuildPatchHistoryCollection()
        End Sub

        Public ReadOnly Property RefreshDeviceGroupDataCommand As ICommand
            Get
                Return _refreshDeviceGroupData
            End Get
        End Property

        Private Sub RefreshDeviceGroupDataAction(prop As Object)
            BuildDeviceGroupCollection()
        End Sub

        Public ReadOnly Property ChangeDetailPageCommand As ICommand
            Get
                Return _changeDetailPage
            End Get
        End Property

        ''' <summary>
        ''' Collapses all five detail panels, then shows only the one picked by the command
        ''' parameter. A tab's data is rebuilt only when a device is selected and its ComputerID
        ''' differs from the ID last loaded for that tab. For example, with parameter 2, a selected
        ''' ComputerID of 15 and _lastLoadedWULID already 15, no rebuild happens and only the WUL
        ''' panel becomes visible.
        ''' </summary>
        Private Sub ChangeDetailPageAction(prop As Object)
            DevicePatchesVisibility = Visibility.Collapsed
            PatchHistoryVisibility = Visibility.Collapsed
            _patchJobInfoViewModel.PatchJobsVisibility = Visibility.Collapsed
            WULVisibility = Visibility.Collapsed
            GroupsVisibility = Visibility.Collapsed

            ' CInt throws if the parameter is not numeric. Any value outside 0 to 4 leaves every
            ' panel collapsed.
            Select Case CInt(prop)
                Case 0
                    ' When no device is selected, the panel is still made visible without a
                    ' rebuild, so it shows whatever it held before.
                    If _selectedDevice Is Nothing = False AndAlso _lastLoadedDevicePatchesID.Equals(_selectedDevice.ComputerID) = False Then
                        BuildDevicePatchCollection()
                    End If
                    DevicePatchesVisibility = Visibility.Visible
                Case 1
                    If _selectedDevice Is Nothing = False AndAlso _lastLoadedPatchJobsID.Equals(_selectedDevice.ComputerID) = False Then
                        BuildPatchJobCollection()
                    End If
                    _patchJobInfoViewModel.PatchJobsVisibility = Visibility.Visible
                Case 2
                    If _selectedDevice Is Nothing = False AndAlso _lastLoadedWULID.Equals(_selectedDevice.ComputerID) = False Then
                        BuildDeviceWULCollection()
                    End If
                    WULVisibility = Visibility.Visible
                Case 3
                    If _selectedDevice Is Nothing = False AndAlso _lastLoadedGroupsID.Equals(_selectedDevice.ComputerID) = False Then
                        BuildDeviceGroupCollection()
                    End If
                    GroupsVisibility = Visibility.Visible
                Case 4
                    If _selectedDevice Is Nothing = False AndAlso _lastLoadedPatchHistoryDeviceID.Equals(_selectedDevice.ComputerID) = False Then
                        BuildPatchHistoryCollection()
                    End If
                    PatchHistoryVisibility = Visibility.Visible
            End Select
        End Sub

        Public ReadOnly Property RebootDeviceCommand As ICommand
            Get
                Return _rebootDevice
            End Get
        End Property

        ''' <summary>
        ''' The try sits inside the loop, so a failure for one device is logged and shown, and the
        ''' remaining devices are still handled.
        ''' </summary>
        Private Sub RebootDeviceAction(prop As Object)
            If SelectedDevices Is Nothing = False AndAlso SelectedDevices.Count > 0 Then
                _showOverlayAction.Invoke()
                If DialogService.ShowDialog("Sending 'Reboot' command to " & SelectedDevices.Count.ToString & " machine(s). Continue?", "Command Confirmation", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
                    For Each device As PMDeviceSummaryViewModel In SelectedDevices
                        Try
                            ' The fixed argument 99 is passed to the encoder as written.
                            Dim remoteCommand As IRemoteCommandMessage = RemoteCommands.RemoteCommandMessageEncoder.CreateRebootRemoteCommandMessage(device.ComputerID, Constants.TargetTypes.Computer, 99)
                            _messagingService.Publish(remoteCommand)
                            ' The audit entry is written only after Publish returns, so a device
                            ' whose publish throws gets no audit record.
                            g_Audit.AuditAction("Reboot command sent to " & device.ComputerName, AuditConstants.NonCAL.DeviceRebooted, device.ComputerID, objdbfrm, "", "", "")
                        Catch ex As Exception
                            LogExceptionAndShowMessage("Sending reboot command to " & device.ComputerName, ex, _showOverlayAction, _hideOverlayAction, DialogService)
                        End Try
                    Next
                End If
                ' Runs whether the user answered Yes or No, because it sits outside the
                ' confirmation check.
                _hideOverlayAction.Invoke()
            End If
        End Sub

        Public ReadOnly Property ClearDayTimePatching As ICommand
            Get
                Return _clearDayTimePatching
            End Get
        End Property

        ''' <summary>
        ''' Unlike the reboot action, the try wraps the whole loop here, so the first exception
        ''' stops the remaining devices and is always reported as a permissions error, whatever its
        ''' real cause.
        ''' </summary>
        Private Sub ClearDayTimePatchingAction(prop As Object)
            If SelectedDevices Is Nothing = False AndAlso SelectedDevices.Count > 0 Then
                _showOverlayAction.Invoke()
                If DialogService.ShowDialog("Sending 'Clear Daytime Patching' command to " & SelectedDevices.Count.ToString & " machine(s). Continue?", "Command Confirmation", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
                    Try
                        For Each device As PMDeviceSummaryViewModel In SelectedDevices
                            ' Devices that are not flagged for daytime patching are skipped
                            ' without any message, though the confirmation counted every selected
                            ' device.
                            If device.IsDayTimePatching Then
                                Dim remoteCommand As IRemoteCommandMessage = RemoteCommands.RemoteCommandMessageEncoder.CreateClearDaytimePatchingRemoteCommandMessage(device.ComputerID, Constants.TargetTypes.Computer)
                                _messagingService.Publish(remoteCommand)
                            End If
                        Next
                    Catch
                        DialogService.ShowDialog("Insufficient Permissions", "Command Error", IDialogService.DialogButtons.OK)
                    End Try
                End If
                _hideOverlayAction.Invoke()
            End If
        End Sub

        Public ReadOnly Property WakeDeviceCommand As ICommand
            Get
                Return _wakeDevice
            End Get
        End Property

        ''' <summary>
        ''' vPro devices get an ExecuteIFunctionMessage carrying a fixed identifier and the computer
        ''' ID as text. Other devices get Wake on LAN packets that are sent through another online
        ''' computer at the same location, because a sleeping machine cannot wake itself.
        ''' </summary>
        Private Sub WakeDeviceAction(prop As Object)
            ' Collects the names of devices that were woken by Wake on LAN, to be shown in one
            ' dialog after the loop.
            Dim warningMessage As String = ""
            If SelectedDevices Is Nothing = False AndAlso SelectedDevices.Count > 0 Then
                _showOverlayAction.Invoke()
                If DialogService.ShowDialog("Sending 'Wake' command to " & SelectedDevices.Count.ToString & " machine(s). Continue?", "Command Confirmation", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
                    Try
                        For Each cwr As PMDeviceSummaryViewModel In SelectedDevices

                            If cwr.IsVProEnabled Then
                                Dim msg As IInternalCommandMessage = New ExecuteIFunctionMessage("93302fd0-c2e2-4390-9838-9ee7f213129a", cwr.ComputerID.ToString(), Nothing, Nothing, Nothing, Nothing, Nothing)
                                _messagingService.Publish(msg)
                            Else
                                ' Looks up the location of the device, then an online computer at
                                ' that location, and that computer will send the packets.
                                Dim ID As Integer = modDBaseHelper.GetMasterComputer(getLocationID(cwr.ComputerID, objdbCMD), objdbCMD, cwr.ComputerID)
                                ' An ID of 0 means no online computer was found at the location.
                                ' This device is skipped and the next one in the selection is
                                ' handled.
                                If ID = 0 Then
                                    'no online computer at location
                                    ConsoleAddLine("Unable to find online computer at location.")
                                    Continue For
                                End If
                                ' A device that is off cannot send its own wake packet, so this
                                ' device is skipped too. Devices later in the selection are
                                ' still handled.
                                If ID = cwr.ComputerID Then
                                    'Error
                                    ConsoleAddLine("Unable to send WakeOnLan Packet for computer using that computer")
                                    Continue For
                                End If
                                ' Loads every network card record and then keeps those belonging
                                ' to this device, so the cost grows with the whole card table, not
                                ' with this one device.
                                Dim cards = From c In GetUnitOfWork.InventoryNetworkCards.GetAll().ToList Where c.ComputerId = cwr.ComputerID
                                For Each c As InventoryNetworkCard In cards
                                    If String.IsNullOrEmpty(c.MAC) = False Then
                                        If c.MAC.ToLower <> "err" Then
                                            ' The packet targets the relay computer ID, not the
                                            ' sleeping device, and carries the card's MAC and IP.
                                            ' Cards whose MAC is empty or equal to "err" in any
                                            ' letter case are skipped.
                                            _messagingService.Publish(RemoteCommands.RemoteCommandMessageEncoder.CreateWakeOnLanRemoteCommandMessage(ID, Constants.TargetTypes.Computer, c.MAC, c.IPAddress))
                                        End If
                                    End If
                                Next

                                ' The device's own MAC is also sent, with no IP address. Only this
                                ' branch adds the device to the warning list, so a device woken
                                ' only through its inventory cards is not named in the dialog.
                                If String.IsNullOrEmpty(cwr.MAC) = False AndAlso cwr.MAC.ToLower <> "err" Then
                                    _messagingService.Publish(RemoteCommands.RemoteCommandMessageEncoder.CreateWakeOnLanRemoteCommandMessage(ID, Constants.TargetTypes.Computer, cwr.MAC, Nothing))
                                    warningMessage &= cwr.ComputerName & Environment.NewLine
                                End If
                            End If
                        Next

                    Catch
                        DialogService.ShowDialog("Insufficient Permissions", "Command Error", IDialogService.DialogButtons.OK)
                    End Try
                    ' Shown after the loop and outside the try, so it also lists the devices
                    ' handled before an exception stopped the loop.
                    If warningMessage <> "" Then
                        DialogService.ShowDialog("The following machines don't have vPro enabled. Wake on LAN used instead: " & Environment.NewLine & warningMessage, "")
                    End If
                End If
                _hideOverlayAction.Invoke()
            End If
        End Sub

        Public ReadOnly Property ResendPatchInventoryCommand As ICommand
            Get
                Return _resendPatchInventory
            End Get
        End Property

        ''' <summary>
        ''' Uses the detail panel that is currently visible to choose the inventory type. If the WUL
        ''' panel is showing, a Windows Update inventory is requested for every selected device,
        ''' otherwise a patch management inventory is requested.
        ''' </summary>
        Private Sub ResendPatchInventoryAction(prop As Object)
            If SelectedDevices Is Nothing = False AndAlso SelectedDevices.Count > 0 Then
                _showOverlayAction.Invoke()
                If DialogService.ShowDialog("Sending 'Resend Patch Inventory' command to " & SelectedDevices.Count.ToString & " machine(s). Continue?", "Command Confirmation", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
                    Try
                        For Each device As PMDeviceSummaryViewModel In SelectedDevices

                            Dim remoteCommand As IRemoteCommandMessage
                            If WULVisibility = Visibility.Visible Then
                                remoteCommand = RemoteCommands.RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(device.ComputerID, Constants.TargetTypes.Computer, InventoryTypes.WindowsUpdate)
                            Else
                                remoteCommand = RemoteCommands.RemoteCommandMessageEncoder.CreateResendInventoryRemoteCommandMessage(device.ComputerID, Constants.TargetTypes.Computer, InventoryTypes.PatchManagement)
                            End If
                            _messagingService.Publish(remoteCommand)
                        Next
                    Catch
                        DialogService.ShowDialog("Insufficient Permissions", "Command Error", IDialogService.DialogButtons.OK)
                    End Try
                End If
                _hideOverlayAction.Invoke()
            End If
        End Sub

        ''' <summary>
        ''' Exposes the install command, which is bound to InstallPatchAction when the object is
        ''' created.
        ''' </summary>
        Public ReadOnly Property InstallPatchCommand As ICommand
            Get
                Return _installPatch
            End Get
        End Property
#End Region

#End Region

    End Class
End Namespace
