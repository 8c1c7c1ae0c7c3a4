' Backs a patch dashboard view of devices. It exposes device, device-patch and patch-history list
' sources, the selection collections, detail and policy text, and the Visibility and busy flags
' the view binds to. Most setters store their value through the inherited SetProperty, while the
' overlay and loading Action properties and DialogService are plain fields that the host assigns.
' When the selected-device collection changes, SelectedDevicesCollectionChanged rebuilds the
' on-demand context menu from the context menu helper and keeps one ComputerItemHolder per
' selected device. The three list-source request handlers turn the start and end of key requests
' into grid busy flags, and the DetailWindow and SelectedDeviceGroup setters drive their own
' detail Visibility.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports System.Windows
Imports System.Windows.Input
Imports DevExpress.Data.Filtering
Imports DevExpress.Xpf.Grid
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.ViewModels
Imports IxbeDor.Services
Imports MireVia.PatchManagerModels
Imports MireVia.ViewModels.ListSources.Sources.PatchManager
Imports MireVia.Classes.ContextMenuHelper.Interfaces
Imports MireVia.MessagingService.Interfaces
Imports MireVia.Classes.ContextMenuHelper
Imports IxbeDor

Namespace ViewModels
Partial Public Class PatchDashboardDevicesViewModel
    Inherits ViewModelBase

    ''' <summary>
    ''' Unit-of-work factory from the EvvaLin data access layer.
    ''' </summary>
    Private _unitOfWorkFactory As EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory
    Private _initialSetupNeeded As Boolean
    ''' <summary>
    ''' Supplies every command and submenu of the device context menu. When it is Nothing,
    ''' SelectedDevicesCollectionChanged still clears the selection lists but adds no menu items.
    ''' </summary>
    Private _contextMenuHelper As ContextMenuHelper

#Region "Data Properties"
    ''' <summary>
    ''' Private auto-property rather than a plain field; it is False until something assigns it.
    ''' </summary>
    Private Property _useNativeSqlListSource As Boolean
    Private _lastLoadedDevicePatchesID As Integer
    Private _lastLoadedPatchJobsID As Integer
    Private _lastLoadedWULID As Integer
    Private _lastLoadedGroupsID As Integer
    Private _lastLoadedPatchHistoryDeviceID As Integer

    ''' <summary>
    ''' Backing field for PJIVM. The job-info panel view model is exposed under the short name
    ''' PJIVM, and replacing it goes through SetProperty with that name.
    ''' </summary>
    Private _patchJobInfoViewModel As PatchJobInfoPanelViewModel
    Public Property PJIVM As PatchJobInfoPanelViewModel
        Get
            Return _patchJobInfoViewModel
        End Get
        Set
            SetProperty(_patchJobInfoViewModel, Value, NameOf(PJIVM))
        End Set
    End Property


    ''' <summary>
    ''' The Detail* text properties below only store their own value. DetailWindow is the one whose
    ''' setter also changes a Visibility.
    ''' </summary>
    Public Property DetailTitle() As String
        Get
            Return _detailTitle
        End Get
        Set
            SetProperty(_detailTitle, Value, NameOf(DetailTitle))
        End Set
    End Property

    ''' <summary>
    ''' The Effective* strings are independent of the matching *PolicyName properties further down;
    ''' setting one never updates the other.
    ''' </summary>
    Private _effectiveInstallPolicy As String
    Public Property EffectiveInstallPolicy() As String
        Get
            Return _effectiveInstallPolicy
        End Get
        Set
            SetProperty(_effectiveInstallPolicy, Value, NameOf(EffectiveInstallPolicy))
        End Set
    End Property

    Private _effectiveSoftwarePolicy As String
    Public Property EffectiveSoftwarePolicy() As String
        Get
            Return _effectiveSoftwarePolicy
        End Get
        Set
            SetProperty(_effectiveSoftwarePolicy, Value, NameOf(EffectiveSoftwarePolicy))
        End Set
    End Property

    Private _effectiveRebootPolicy As String
    Public Property EffectiveRebootPolicy() As String
        Get
            Return _effectiveRebootPolicy
        End Get
        Set
            SetProperty(_effectiveRebootPolicy, Value, NameOf(EffectiveRebootPolicy))
        End Set
    End Property
    Private _effectiveApprovalPolicies As String
    Public Property EffectiveApprovalPolicies As String
        Get
            Return _effectiveApprovalPolicies
        End Get
        Set
            SetProperty(_effectiveApprovalPolicies, Value, NameOf(EffectiveApprovalPolicies))
        End Set
    End Property
    ''' <summary>
    ''' Stored as free text with no check against a fixed set of values.
    ''' </summary>
    Private _membershipType As String
    Public Property MembershipType As String
        Get
            Return _membershipType
        End Get
        Set(value As String)
            SetProperty(_membershipType, value, NameOf(MembershipType))
        End Set
    End Property


    ''' <summary>
    ''' The policy name and mode strings that follow only store what they are given and derive
    ''' nothing from one another.
    ''' </summary>
    Private _installPolicyName As String
    Public Property InstallPolicyName() As String
        Get
            Return _installPolicyName
        End Get
        Set
            SetProperty(_installPolicyName, Value, NameOf(InstallPolicyName))
        End Set
    End Property

    Private _installUpdateMode As String
    Public Property InstallUpdateMode() As String
        Get
            Return _installUpdateMode
        End Get
        Set
            SetProperty(_installUpdateMode, Value, NameOf(InstallUpdateMode))
        End Set
    End Property

    Private _softwarePolicyName As String
    Public Property SoftwarePolicyName() As String
        Get
            Return _softwarePolicyName
        End Get
        Set
            SetProperty(_softwarePolicyName, Value, NameOf(SoftwarePolicyName))
        End Set
    End Property

    Private _rebootPolicyName As String
    Public Property RebootPolicyName() As String
        Get
            Return _rebootPolicyName
        End Get
        Set(ByVal value As String)
            SetProperty(_rebootPolicyName, value, NameOf(RebootPolicyName))
        End Set
    End Property

    Private _patchRebootMode As String
    Public Property PatchRebootMode() As String
        Get
            Return _patchRebootMode
        End Get
        Set(ByVal value As String)
            SetProperty(_patchRebootMode, value, NameOf(PatchRebootMode))
        End Set
    End Property

    Private _rebootAction As String
    Public Property RebootAction() As String
        Get
            Return _rebootAction
        End Get
        Set(ByVal value As String)
            SetProperty(_rebootAction, value, NameOf(RebootAction))
        End Set
    End Property

    Private _approvalList As String
    Public Property ApprovalList() As String
        Get
            Return _approvalList
        End Get
        Set(ByVal value As String)
            SetProperty(_approvalList, value, NameOf(ApprovalList))
        End Set
    End Property

    ''' <summary>
    ''' DetailVersion is an Integer, unlike its string neighbours, and its visibility lives in
    ''' DetailVersionVisibility, which the caller must set separately.
    ''' </summary>
    Private _detailVersion As Integer
    Public Property DetailVersion() As Integer
        Get
            Return _detailVersion
        End Get
        Set(ByVal value As Integer)
            SetProperty(_detailVersion, value, NameOf(DetailVersion))
        End Set
    End Property

    Private _detailVersionVisibility As Visibility
    ''' <summary>
    ''' Not derived from DetailVersion. A version of 0 still shows unless this is set to Collapsed.
    ''' </summary>
    Public Property DetailVersionVisibility() As Visibility
        Get
            Return _detailVersionVisibility
        End Get
        Set(ByVal value As Visibility)
            SetProperty(_detailVersionVisibility, value, NameOf(DetailVersionVisibility))
        End Set
    End Property

    Private _detailBranch As String
    Public Property DetailBranch() As String
        Get
            Return _detailBranch
        End Get
        Set(ByVal value As String)
            SetProperty(_detailBranch, value, NameOf(DetailBranch))
        End Set
    End Property

    Private _detailBranchVisibility As Visibility
    ''' <summary>
    ''' Like DetailVersionVisibility, this is independent of DetailBranch and is set by the caller.
    ''' </summary>
    Public Property DetailBranchVisibility() As Visibility
        Get
            Return _detailBranchVisibility
        End Get
        Set(ByVal value As Visibility)
            SetProperty(_detailBranchVisibility, value, NameOf(DetailBranchVisibility))
        End Set
    End Property

    Private _detailOS As String
    Public Property DetailOS() As String
        Get
            Return _detailOS
        End Get
        Set(ByVal value As String)
            SetProperty(_detailOS, value, NameOf(DetailOS))
        End Set
    End Property

    Private _detailWUA As String
    Public Property DetailWUA() As String
        Get
            Return _detailWUA
        End Get
        Set(ByVal value As String)
            SetProperty(_detailWUA, value, NameOf(DetailWUA))
        End Set
    End Property

    Private _detailStage As String
    Public Property DetailStage() As String
        Get
            Return _detailStage
        End Get
        Set(ByVal value As String)
            SetProperty(_detailStage, value, NameOf(DetailStage))
        End Set
    End Property

    ''' <summary>
    ''' Has a public setter, but each assignment to DetailWindow overwrites it, so a value set here
    ''' lasts only until the next DetailWindow change.
    ''' </summary>
    Public Property DetailWindowVisibility() As Visibility
        Get
            Return _detailWindowVisibility
        End Get
        Set(ByVal value As Visibility)
            SetProperty(_detailWindowVisibility, value, NameOf(DetailWindowVisibility))
        End Set
    End Property

    Private _detailWindow As String
    ''' <summary>
    ''' The only Detail* property whose setter also drives a Visibility.
    ''' </summary>
    Public Property DetailWindow() As String
        Get
            Return _detailWindow
        End Get
        Set(ByVal value As String)
            ' Only Nothing and the empty string count as empty. A string of spaces such as " " is
            ' treated as content and makes the window Visible.
            If value Is Nothing OrElse value = "" Then
                'nothing to show here
                DetailWindowVisibility = Visibility.Collapsed
            Else
                'there's something to show here
                DetailWindowVisibility = Visibility.Visible
            End If

            ' The visibility is decided first and the text is stored afterwards, so one assignment
            ' updates both properties.
            SetProperty(_detailWindow, value, NameOf(DetailWindow))
        End Set
    End Property

    Private _detailInventory As String
    Public Property DetailInventory() As String
        Get
            Return _detailInventory
        End Get
        Set(ByVal value As String)
            SetProperty(_detailInventory, value, NameOf(DetailInventory))
        End Set
    End Property
#End Region

#Region "Action Properties"

    ''' <summary>
    ''' The four Action properties store the delegate directly, without SetProperty, and remain
    ''' Nothing until the host assigns them.
    ''' </summary>
    Private _showOverlayAction As System.Action
    Public Property ShowOverlayAction As System.Action
        Get
            Return _showOverlayAction
        End Get
        Set(ByVal value As System.Action)
            _showOverlayAction = value
        End Set
    End Property
    Private _hideOverlayAction As System.Action
    Public Property HideOverlayAction As System.Action
        Get
            Return _hideOverlayAction
        End Get
        Set(ByVal value As System.Action)
            _hideOverlayAction = value
        End Set
    End Property
    Private _showLoadAction As System.Action
    Public Property ShowLoadAction As System.Action
        Get
            Return _showLoadAction
        End Get
        Set(ByVal value As System.Action)
            _showLoadAction = value
        End Set
    End Property
    Private _hideLoadAction As System.Action
    Public Property HideLoadAction As System.Action
        Get
            Return _hideLoadAction
        End Get
        Set(ByVal value As System.Action)
            _hideLoadAction = value
        End Set
    End Property


#End Region

#Region "Command Properties"

    ''' <summary>
    ''' Read-only. It returns the backing command field and offers no way to replace it through this
    ''' property.
    ''' </summary>
    Public ReadOnly Property OpenDocumentationLinkCommand As ICommand
        Get
            Return _openDocumentationLinkCommand
        End Get

    End Property

    ''' <summary>
    ''' Handler for the documentation link command. It expects the link text as the command
    ''' parameter.
    ''' </summary>
    Private Sub OpenDocumentationLinkAction(param As Object)
        Try
            ' A parameter that is not a String, including Nothing, is ignored with no log entry.
            If TypeOf param Is String Then
                ' The string is passed to Process.Start unchanged, with no check of its form.
                Process.Start(CType(param, String))
            End If
        Catch ex As Exception
            ' Any exception from starting the process is caught and only its message is logged, so
            ' the command caller never sees the failure.
            modUtil.LogEvent("Error: The patchmanager failed to navigate to the desired documentaiton URL. Ex. Message: " & ex.Message)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The first two sources are handed out wrapped in a new EvvaLinListSource on every read; the
    ''' patch-history source is exposed directly.
    ''' </summary>
    Private _devicesListSource As DeviceSummaryListSource
    Private _devicePatchesListSource As DevicePatchSummaryListSource
    Private _patchHistoryListSource As DevicePatchHistorySummaryListSource

#Region "view properties and fields"
    ''' <summary>
    ''' Each read returns a new EvvaLinListSource wrapper around the same underlying source, so
    ''' repeated reads never give back the same instance.
    ''' </summary>
    Public ReadOnly Property DeviceCollection As IListSource
        Get
            Return New EvvaLinListSource(_devicesListSource)
        End Get

    End Property

    ''' <summary>
    ''' Wraps the same way as DeviceCollection, so each read also returns a new wrapper around
    ''' _devicePatchesListSource.
    ''' </summary>
    Public ReadOnly Property DevicePatches As IListSource
        Get
            Return New EvvaLinListSource(_devicePatchesListSource)
        End Get

    End Property

    ''' <summary>
    ''' Unlike the two properties above, this returns the source field itself with its concrete
    ''' type, so every read gives back the same instance.
    ''' </summary>
    Public ReadOnly Property PatchHistoryRecords As DevicePatchHistorySummaryListSource
        Get
            Return _patchHistoryListSource
        End Get

    End Property

    ''' <summary>
    ''' Returns the list instance itself, which SelectedDevicesCollectionChanged clears and refills
    ''' in place. As a List(Of T), it raises no collection notifications of its own.
    ''' </summary>
    Public ReadOnly Property OnDemandMenuItems As List(Of IContextMenuBaseItem)
        Get
            Return myOnDemandMenuItems
        End Get
    End Property

    ''' <summary>
    ''' CollectionChanged handler for the selected devices. It ignores sender and e and rebuilds
    ''' everything from SelectedDevices on every change. For example, adding a fourth device to a
    ''' selection of three rebuilds all four holders and the whole menu, rather than applying only
    ''' the added item.
    ''' </summary>
    Private Sub SelectedDevicesCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        ' Both lists are cleared before the count check, so an empty selection leaves both lists
        ' empty.
        _selectedComputerItems.Clear()
        myOnDemandMenuItems.Clear()

        If Me.SelectedDevices.Count <> 0 Then
            For Each dev As PMDeviceSummaryViewModel In Me.SelectedDevices
                ' One holder per selected device, keyed by ComputerID. If the same device appears
                ' twice, it produces two holders.
                _selectedComputerItems.Add(New ComputerItemHolder(dev.ComputerID))
            Next
            If Not _contextMenuHelper Is Nothing Then
                ' The flag is set before any Build call below, so every menu builder runs with it
                ' already set.
                _contextMenuHelper.HideSomeMenus = True
                ' Each submenu is created with a title looked up by section and key, and is then
                ' filled from the matching helper builder.
                Dim commandsMenu As IContextSubMenu = ContextSubMenu.CreateLocalizedSubMenu("Global", "Commands")
                commandsMenu.AppendCollection(_contextMenuHelper.BuildRemoteCommandsMenuForPatching())

                Dim scriptsMenu As IContextSubMenu = ContextSubMenu.CreateLocalizedSubMenu("Global", "Scripts")
                scriptsMenu.AppendCollection(_contextMenuHelper.BuildScriptsMenuForComputer)

                Dim dataviewsMenu As IContextSubMenu = ContextSubMenu.CreateLocalizedSubMenu("Global", "Dataviews")
                dataviewsMenu.AppendCollection(_contextMenuHelper.BuildDataviewCommandsMenuForComputer)

                Dim redirectorMenu As IContextSubMenu = ContextSubMenu.CreateLocalizedSubMenu("ComputerScreen", "Redirectors")
                redirectorMenu.AppendCollection(_contextMenuHelper.BuildRedirectorsMenuForComputer)

                ' Each single item pairs a helper command with its caption. The commands act on
                ' whatever the helper takes as the current selection, not on these menu objects.
                Dim FasTalkItem As IContextMenuItem = New ContextMenuItem With
                    {
                        .Command = _contextMenuHelper.FasTalkCommand,
                        .DisplayText = MireVia.Localization.LocalizationService.Instance.GetString("Global", "FasTalk", True)
                    }
                Dim SetMaintenanceMode As IContextMenuItem = New ContextMenuItem With
                    {
                        .Command = _contextMenuHelper.SetMaintenanceModeCommand,
                        .DisplayText = MireVia.Localization.LocalizationService.Instance.GetString("ComputerScreen", "SetMaintenanceMode", True)
                    }
                Dim ClearMaintenanceMode As IContextMenuItem = New ContextMenuItem With
                    {
                        .Command = _contextMenuHelper.ClearMaintenanceModeCommand,
                        .DisplayText = "Clear Maintenance Mode"
                    }
                Dim createMassTicketItem As IContextMenuItem = New ContextMenuItem With
                    {
                        .Command = _contextMenuHelper.CreateTicketCommand,
                        .DisplayText = MireVia.Localization.LocalizationService.Instance.GetString("Global", "CreateTicket", True)
                    }

                ' Gives a fixed order: the four submenus, then FasTalk, set and clear maintenance
                ' mode, and create ticket.
                For Each item As IContextMenuBaseItem In {commandsMenu, scriptsMenu, dataviewsMenu, redirectorMenu, FasTalkItem, SetMaintenanceMode, ClearMaintenanceMode, createMassTicketItem}
                    myOnDemandMenuItems.Add(item)
                Next
                ' Plugin options are appended after the built-in items, so they always come last
                ' in the menu.
                For Each Item As IContextMenuBaseItem In _contextMenuHelper.BuildPluginComputerMenuOptions()
                    myOnDemandMenuItems.Add(Item)
                Next
                ' Raised only when the helper exists and the selection is not empty. An emptied
                ' selection clears the lists without this notification.
                NotifyPropertyChanged("ComputerContextMenuItems")
            End If

        End If
    End Sub

    Private _selectedDevice As PMDeviceSummaryViewModel
    ''' <summary>
    ''' Stores the value without SetProperty. The SelectedDevices setter also writes the backing
    ''' field directly.
    ''' </summary>
    Public Property SelectedDevice As PMDeviceSummaryViewModel
        Get
            Return _selectedDevice
        End Get
        Set
            _selectedDevice = Value
        End Set
    End Property

    ''' <summary>
    ''' Replacing the whole collection goes through SetProperty. The first item then becomes
    ''' SelectedDevice.
    ''' </summary>
    Public Property SelectedDevices() As ObservableCollection(Of PMDeviceSummaryViewModel)
        Get
            Return _selectedDevices
        End Get
        Set
            SetProperty(_selectedDevices, Value, NameOf(SelectedDevices))
            ' Value must not be Nothing, because Count is read. For example, a collection of three
            ' devices makes item 0 the SelectedDevice, while an empty collection leaves the
            ' previous SelectedDevice in place.
            If Value.Count > 0 Then
                _selectedDevice = Value(0)
            End If
        End Set
    End Property

    Private _devicePatchesCollection As ObservableCollection(Of PMDevicePatchSummaryViewModel)
    ''' <summary>
    ''' Holds patch view models as an ObservableCollection, separate from the DevicePatches list
    ''' source above; setting one does not touch the other.
    ''' </summary>
    Public Property DevicePatchesCollection() As ObservableCollection(Of PMDevicePatchSummaryViewModel)
        Get
            Return _devicePatchesCollection
        End Get
        Set
            SetProperty(_devicePatchesCollection, Value, NameOf(DevicePatchesCollection))
        End Set
    End Property

    Private _selectedPatches As ObservableCollection(Of PMDevicePatchSummaryViewModel)
    Public Property SelectedPatches() As ObservableCollection(Of PMDevicePatchSummaryViewModel)
        Get
            Return _selectedPatches
        End Get
        Set
            SetProperty(_selectedPatches, Value, NameOf(SelectedPatches))
        End Set
    End Property

    Private _selectedPatchHistoryRecords As ObservableCollection(Of PMPatchHistoryViewModel)
    Public Property SelectedPatchHistoryRecords() As ObservableCollection(Of PMPatchHistoryViewModel)
        Get
            Return _selectedPatchHistoryRecords
        End Get
        Set
            SetProperty(_selectedPatchHistoryRecords, Value, NameOf(SelectedPatchHistoryRecords))
        End Set
    End Property

    Private _deviceGroupsCollection As ObservableCollection(Of DeviceGroupGridListItem)
    Public Property DeviceGroupsCollection() As ObservableCollection(Of DeviceGroupGridListItem)
        Get
            Return _deviceGroupsCollection
        End Get
        Set(ByVal value As ObservableCollection(Of DeviceGroupGridListItem))
            SetProperty(_deviceGroupsCollection, value, NameOf(DeviceGroupsCollection))
        End Set
    End Property

    Private _selectedDeviceGroup As DeviceGroupGridListItem
    ''' <summary>
    ''' The group selection drives the group detail panel directly from its setter.
    ''' </summary>
    Public Property SelectedDeviceGroup As DeviceGroupGridListItem
        Get
            Return _selectedDeviceGroup
        End Get
        Set(values As DeviceGroupGridListItem)
            ' The field is updated before BuildDeviceGroupInfo runs, so anything that reads
            ' SelectedDeviceGroup during that call sees the new group.
            SetProperty(_selectedDeviceGroup, values, NameOf(SelectedDeviceGroup))
            If values IsNot Nothing Then
                BuildDeviceGroupInfo()
            Else
                ' Clearing the selection hides the group details rather than building empty ones.
                GroupDetailsVisibility = Visibility.Collapsed
            End If
        End Set
    End Property


    ''' <summary>
    ''' observable collection to hold the Windows Update settings for the selected device
    ''' </summary>
    Private _deviceWULCollection As ObservableCollection(Of DeviceWULGridListItem)
    Public Property DeviceWULCollection() As ObservableCollection(Of DeviceWULGridListItem)
        Get
            Return _deviceWULCollection
        End Get
        Set
            SetProperty(_deviceWULCollection, Value, NameOf(DeviceWULCollection))
        End Set
    End Property

    Private _installOptions As ObservableCollection(Of CheckItem)
    ''' <summary>
    ''' The install, software and reboot option sets are CheckItem collections. Replacing a whole
    ''' set goes through SetProperty, while edits inside a set rely on ObservableCollection's own
    ''' notifications.
    ''' </summary>
    Public Property InstallOptions() As ObservableCollection(Of CheckItem)
        Get
            Return _installOptions
        End Get
        Set
            SetProperty(_installOptions, Value, NameOf(InstallOptions))
        End Set
    End Property


    Private _softwareOptions As ObservableCollection(Of CheckItem)
    Public Property SoftwareOptions() As ObservableCollection(Of CheckItem)
        Get
            Return _softwareOptions
        End Get
        Set
            SetProperty(_softwareOptions, Value, NameOf(SoftwareOptions))
        End Set
    End Property

    Private _rebootOptions As ObservableCollection(Of CheckItem)
    Public Property RebootOptions() As ObservableCollection(Of CheckItem)
        Get
            Return _rebootOptions
        End Get
        Set
            SetProperty(_rebootOptions, Value, NameOf(RebootOptions))
        End Set
    End Property


    ''' <summary>
    ''' A separate collection from OnDemandMenuItems. SelectedDevicesCollectionChanged fills the
    ''' latter and raises a change notification under this property's name.
    ''' </summary>
    Public ReadOnly Property ComputerContextMenuItems As ObservableCollection(Of IContextMenuBaseItem)
        Get
            Return _computerContextMenuItems
        End Get
    End Property

    ''' <summary>
    ''' These checked flags and the Visibility properties below are each stored independently. No
    ''' setter here links a flag to a Visibility, so the caller must keep them in step.
    ''' </summary>
    Private _patchesChecked As Boolean
    Public Property PatchesChecked As Boolean
        Get
            Return _patchesChecked
        End Get
        Set(value As Boolean)
            SetProperty(_patchesChecked, value, NameOf(PatchesChecked))
        End Set
    End Property

    Private _patchHistoryChecked As Boolean
    Public Property PatchHistoryChecked As Boolean
        Get
            Return _patchHistoryChecked
        End Get
        Set(value As Boolean)
            SetProperty(_patchHistoryChecked, value, NameOf(PatchHistoryChecked))
        End Set
    End Property


    Private _patchJobChecked As Boolean
    Public Property PatchJobChecked() As Boolean
        Get
            Return _patchJobChecked
        End Get
        Set(value As Boolean)
            SetProperty(_patchJobChecked, value, NameOf(PatchJobChecked))
        End Set
    End Property

    Private _WULChecked As Boolean
    Public Property WULChecked() As Boolean
        Get
            Return _WULChecked
        End Get
        Set(value As Boolean)
            SetProperty(_WULChecked, value, NameOf(WULChecked))
        End Set
    End Property

    Private _groupsChecked As Boolean
    Public Property GroupsChecked() As Boolean
        Get
            Return _groupsChecked
        End Get
        Set(value As Boolean)
            SetProperty(_groupsChecked, value, NameOf(GroupsChecked))
        End Set
    End Property

    Private _devicePatchesVisibility As Visibility
    Public Property DevicePatchesVisibility As Visibility
        Get
            Return _devicePatchesVisibility
        End Get
        Set(value As Visibility)
            SetProperty(_devicePatchesVisibility, value, NameOf(DevicePatchesVisibility))
        End Set
    End Property

    Private _patchHistoryVisibility As Visibility
    Public Property PatchHistoryVisibility As Visibility
        Get
            Return _patchHistoryVisibility
        End Get
        Set(value As Visibility)
            SetProperty(_patchHistoryVisibility, value, NameOf(PatchHistoryVisibility))
        End Set
    End Property

    Private _WULVisibility As Visibility
    Public Property WULVisibility As Visibility
        Get
            Return _WULVisibility
        End Get
        Set(value As Visibility)
            SetProperty(_WULVisibility, value, NameOf(WULVisibility))
        End Set
    End Property

    Private _groupsVisibility As Visibility
    Public Property GroupsVisibility As Visibility
        Get
            Return _groupsVisibility
        End Get
        Set(ByVal value As Visibility)
            SetProperty(_groupsVisibility, value, NameOf(GroupsVisibility))
        End Set
    End Property

    ''' <summary>
    ''' Also set to Collapsed automatically when SelectedDeviceGroup is set to Nothing.
    ''' </summary>
    Public Property GroupDetailsVisibility As Visibility
        Get
            Return _groupDetailsVisibility
        End Get
        Set(ByVal value As Visibility)
            SetProperty(_groupDetailsVisibility, value, NameOf(GroupDetailsVisibility))
        End Set
    End Property

    ''' <summary>
    ''' The install, software and reboot detail Visibility properties are set only by their callers;
    ''' nothing in this class derives them from the option collections.
    ''' </summary>
    Public Property InstallDetailsVisibility As Visibility
        Get
            Return _installDetailsVisibility
        End Get
        Set(ByVal value As Visibility)
            SetProperty(_installDetailsVisibility, value, NameOf(InstallDetailsVisibility))
        End Set
    End Property

    Public Property SoftwareDetailsVisibility As Visibility
        Get
            Return _softwareDetailsVisibility
        End Get
        Set(ByVal value As Visibility)
            SetProperty(_softwareDetailsVisibility, value, NameOf(SoftwareDetailsVisibility))
        End Set
    End Property

    Public Property RebootDetailsVisibility As Visibility
        Get
            Return _rebootDetailsVisibility
        End Get
        Set(ByVal value As Visibility)
            SetProperty(_rebootDetailsVisibility, value, NameOf(RebootDetailsVisibility))
        End Set
    End Property

    ''' <summary>
    ''' Driven by DevicesListSourceDataRequestHandler while the devices source is fetching keys.
    ''' </summary>
    Public Property DevicesGridIsBusy As Boolean
        Get
            Return _devicesGridIsBusy
        End Get
        Set(ByVal value As Boolean)
            SetProperty(_devicesGridIsBusy, value, NameOf(DevicesGridIsBusy))
        End Set
    End Property

    ''' <summary>
    ''' Shared by the device-patch and patch-history request handlers, so whichever handler reports
    ''' last decides the value.
    ''' </summary>
    Public Property DevicePatchesGridIsBusy As Boolean
        Get
            Return _devicePatchesGridIsBusy
        End Get
        Set(ByVal value As Boolean)
            SetProperty(_devicePatchesGridIsBusy, value, NameOf(DevicePatchesGridIsBusy))
        End Set
    End Property

    ''' <summary>
    ''' Read-only with no setter, so it raises no change notification from here.
    ''' </summary>
    Public ReadOnly Property IsTPPEnabled As Boolean
        Get
            Return _isTPPEnabled
        End Get
    End Property


    Private _populationDetail As String
    Public Property PopulationDetail() As String
        Get
            Return _populationDetail
        End Get
        Set
            SetProperty(_populationDetail, Value, NameOf(PopulationDetail))
        End Set
    End Property

    Private _devicesFilterCriteria As CriteriaOperator
    ''' <summary>
    ''' Holds a DevExpress CriteriaOperator for binding to the devices grid filter; it is stored as
    ''' given without being checked.
    ''' </summary>
    Public Property DevicesFilterCriteria As CriteriaOperator
        Get
            Return _devicesFilterCriteria
        End Get
        Set(ByVal value As CriteriaOperator)
            SetProperty(_devicesFilterCriteria, value, NameOf(DevicesFilterCriteria))
        End Set
    End Property

    Private _complianceFormat As String
    Public Property ComplianceFormat As String
        Get
            Return _complianceFormat
        End Get
        Set(value As String)
            SetProperty(_complianceFormat, value, NameOf(ComplianceFormat))
        End Set
    End Property

    Private _currentTreeItem As LTTreeViewItem
    Public Property CurrentTreeItem As LTTreeViewItem
        Get
            Return _currentTreeItem
        End Get
        Set(value As LTTreeViewItem)
            SetProperty(_currentTreeItem, value, NameOf(CurrentTreeItem))
        End Set
    End Property

    Private _currentPatchFilter As PatchUserFilterViewModel
    Public Property CurrentPatchFilter As PatchUserFilterViewModel
        Get
            Return _currentPatchFilter
        End Get
        Set(value As PatchUserFilterViewModel)
            SetProperty(_currentPatchFilter, value, NameOf(CurrentPatchFilter))
        End Set
    End Property

    Private _patchesFilterCriteria As CriteriaOperator
    ''' <summary>
    ''' The patch grid counterpart of DevicesFilterCriteria; it is not derived from
    ''' CurrentPatchFilter.
    ''' </summary>
    Public Property PatchesFilterCriteria As CriteriaOperator
        Get
            Return _patchesFilterCriteria
        End Get
        Set(value As CriteriaOperator)
            SetProperty(_patchesFilterCriteria, value, NameOf(PatchesFilterCriteria))
        End Set
    End Property


    Private _softwareEnabled As Boolean
    Public Property SoftwareEnabled As Boolean
        Get
            Return _softwareEnabled
        End Get
        Set(ByVal value As Boolean)
            SetProperty(_softwareEnabled, value, NameOf(SoftwareEnabled))
        End Set
    End Property

    Private _approvalEnabled As Boolean
    Public Property ApprovalEnabled As Boolean
        Get
            Return _approvalEnabled
        End Get
        Set(ByVal value As Boolean)
            SetProperty(_approvalEnabled, value, NameOf(ApprovalEnabled))
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Stored directly, with no SetProperty and no notification; it is Nothing until assigned.
    ''' </summary>
    Private _DialogService As IDialogService
    Public Property DialogService As IDialogService
        Get
            Return _DialogService
        End Get
        Set(value As IDialogService)
            _DialogService = value
        End Set
    End Property

    ''' <summary>
    ''' Reacts only to key requests. (True, True) sets busy, (False, True) clears it, and any call
    ''' with gettingKeys False leaves the flag unchanged.
    ''' </summary>
    Private Sub DevicesListSourceDataRequestHandler(started As Boolean, gettingKeys As Boolean)
        If started AndAlso gettingKeys Then
            DevicesGridIsBusy = True
        ElseIf Not started AndAlso gettingKeys Then
            DevicesGridIsBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the devices handler, applied to DevicePatchesGridIsBusy.
    ''' </summary>
    Private Sub DevicePatchesListSourceDataRequestHandler(started As Boolean, gettingKeys As Boolean)
        If started AndAlso gettingKeys Then
            DevicePatchesGridIsBusy = True
        ElseIf Not started AndAlso gettingKeys Then
            DevicePatchesGridIsBusy = False
        End If
    End Sub

    ''' <summary>
    ''' Writes the same DevicePatchesGridIsBusy flag as the device-patches handler. A patch-history
    ''' request that ends clears busy even if a device-patches key request is still running.
    ''' </summary>
    Private Sub DevicePatchHistoryListSourceDataRequestHandler(started As Boolean, gettingKeys As Boolean)
        If started AndAlso gettingKeys Then
            DevicePatchesGridIsBusy = True
        ElseIf Not started AndAlso gettingKeys Then
            DevicePatchesGridIsBusy = False
        End If
    End Sub

#Region "Commands"

    ''' <summary>
    ''' Public event with the WorkCompleteEventHandler signature that listeners subscribe to.
    ''' </summary>
    Public Event WorkComplete As WorkCompleteEventHandler

#End Region


End Class
End Namespace
