' Backs a patch dashboard with two linked grids: patch summaries narrowed by the user's OS,
' category and manufacturer choices, and per-device deployment rows for the selected patch,
' narrowed by approval, stage, managed flags, the tree node and the current user. The constructor
' only stores state. AfterInitialCreationSetup or RefreshAction build the patch list source, and
' selecting another patch rebuilds the deployment source on a background task. Changes to
' SelectedDeployments rebuild the right-click menu, and the device commands publish remote command
' messages for the selected rows after a Yes/No confirmation.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Data.SqlClient
Imports System.Linq.Expressions
Imports System.Windows.Input
Imports DevExpress.Mvvm
Imports DevExpress.Utils
Imports DevExpress.Xpf.Bars
Imports DevExpress.Xpf.Grid
Imports EvvaLinCommon
Imports MireVia.ViewModels.ListSources
Imports MireVia.ViewModels.ListSources.Sources.PatchManager
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.ViewModels
Imports IxbeDor
Imports MireVia.Classes.ContextMenuHelper.Interfaces
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Interfaces
Imports MireVia.ViewModels.ListSources.Interfaces
Imports DevExpress.Data
Imports DevExpress.Data.Filtering
Imports EvvaLin.Data.Access
Imports DialogButtons = IxbeDor.Services.IDialogService.DialogButtons
Imports DialogResult = IxbeDor.Services.IDialogService.DialogResult
Imports MireVia.ViewModels.Modals
Imports EvvaLin.Models
Imports EvvaLin.Samples.Common
Imports MireVia.Classes.ContextMenuHelper

Namespace ViewModels
''' <summary>
''' Bound state is raised through the inherited SetProperty and NotifyPropertyChanged. The grids get
''' their data by re-reading PatchCollection and DeploymentCollection after those names are
''' notified.
''' </summary>
Public Class PatchDashboardPatchesViewModel
    Inherits ViewModelBase


#Region "Properties"

    'EvvaLin Data Access Unit Of Work
    Private _unitOfWorkFactory As IUnitOfWorkFactory

    'Used for comparing with the selected patch so the initial deployment query is avoided
    Private _deploymentHotfixID As String

    'Instance of MessagingService that is used to send on-demand commands to the server
    Private _messagingService As IMessagingService = MessagingService.MessagingService.Instance

    'Determines if the initial setup is required or not
    Private _initialSetupNeeded As Boolean

    'Cotnext Menu Helper Class
    Private _myContextMenuHelper As MireVia.Classes.ContextMenuHelper.ContextMenuHelper

    'Showing and hiding the overlay
    Public Property ShowOverlayAction As Action
    ''' <summary>
    ''' Commands reach these callbacks through the auto-property backing fields _showOverlayAction
    ''' and _hideOverlayAction, which VB matches case-insensitively to _ShowOverlayAction and
    ''' _HideOverlayAction. They are invoked without a null check and the constructor does not set
    ''' them, so the owner has to assign both before any dialog-opening command runs.
    ''' </summary>
    Public Property HideOverlayAction As Action

    Public Property ShowLoadAction As Action
    ''' <summary>
    ''' HideLoadAction is invoked through its backing field _hideLoadAction. That happens after the
    ''' first patch build in AfterInitialCreationSetup, and at the end of RefreshAction when
    ''' HandleLoadAction is True.
    ''' </summary>
    Public Property HideLoadAction As Action

    ''' <summary>
    ''' Starts as a new IxbeDor DialogService, and the setter lets the owner substitute another
    ''' IDialogService. Confirmations here compare its YesNo result against DialogResult.Yes, so any
    ''' other result cancels the command.
    ''' </summary>
    Private _DialogService As IxbeDor.Services.IDialogService = New IxbeDor.Services.DialogService()
    Public Property DialogService As IxbeDor.Services.IDialogService
        Get
            Return _DialogService
        End Get
        Set(value As IxbeDor.Services.IDialogService)
            _DialogService = value
        End Set
    End Property

#Region "Patch List Properties"

    ''' <summary>
    ''' Replaced on each BuildPatchDataListSource run. Its DataRequest handler is removed from the
    ''' old instance first, so only the current source drives PatchSummariesGridIsBusy.
    ''' </summary>
    Private _patchCollection As PatchSummaryListSource
    Public ReadOnly Property PatchCollection As IListSource
        Get
            Try
                ' Builds a new EvvaLinListSource wrapper on every read. The grid sees a new source
                ' only when it re-reads after NotifyPropertyChanged("PatchCollection") at the end
                ' of BuildPatchDataListSource.
                Return CType(New EvvaLinListSource(_patchCollection), IListSource)
            Catch ex As Exception
                ' A failed wrap is logged and shown through LogExceptionAndShowMessage. The getter
                ' then ends without a Return, which in VB yields Nothing.
                LogExceptionAndShowMessage("Loading patches", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
        End Get
    End Property

    Private _patchesFilterCriteria As CriteriaOperator
    Public Property PatchesFilterCriteria As CriteriaOperator
        Get
            Return _patchesFilterCriteria
        End Get
        Set(value As CriteriaOperator)
            ' The patch grid's filter expression; nothing else in this class reads or writes it.
            SetProperty(_patchesFilterCriteria, value, "PatchesFilterCriteria")
        End Set
    End Property

    'Used for setting up persistent sorting in the grid
    Private _complianceSortOrder As ColumnSortOrder = ColumnSortOrder.None
    Private _failedPercentSortOrder As ColumnSortOrder = ColumnSortOrder.None
    Private _successPercentSortOrder As ColumnSortOrder = ColumnSortOrder.None
    Private _notAttemptedPercentSortOrder As ColumnSortOrder = ColumnSortOrder.None
    Private _pushedCountSortOrder As ColumnSortOrder = ColumnSortOrder.None

    ''' <summary>
    ''' None of these five sort properties is written elsewhere in this class. They start at
    ''' ColumnSortOrder.None and change only through their setters, each raising its own property
    ''' name.
    ''' </summary>
    Public Property ComplianceSortOrder As ColumnSortOrder
        Get
            Return _complianceSortOrder
        End Get
        Set(value As ColumnSortOrder)
            SetProperty(_complianceSortOrder, value, "ComplianceSortOrder")
        End Set
    End Property

    Public Property FailedPercentSortOrder As ColumnSortOrder
        Get
            Return _failedPercentSortOrder
        End Get
        Set(value As ColumnSortOrder)
            SetProperty(_failedPercentSortOrder, value, "FailedPercentSortOrder")
        End Set
    End Property

    Public Property SuccessPercentSortOrder As ColumnSortOrder
        Get
            Return _successPercentSortOrder
        End Get
        Set(value As ColumnSortOrder)
            SetProperty(_successPercentSortOrder, value, "SuccessPercentSortOrder")
        End Set
    End Property

    Public Property NotAttemptedPercentSortOrder As ColumnSortOrder
        Get
            Return _notAttemptedPercentSortOrder
        End Get
        Set(value As ColumnSortOrder)
            SetProperty(_notAttemptedPercentSortOrder, value, "NotAttemptedPercentSortOrder")
        End Set
    End Property

    Public Property PushedCountSortOrder As ColumnSortOrder
        Get
            Return _pushedCountSortOrder
        End Get
        Set(value As ColumnSortOrder)
            SetProperty(_pushedCountSortOrder, value, "PushedCountSortOrder")
        End Set
    End Property

    Private _selectedPatch As PMPatchSummaryViewModel
    Public Property SelectedPatch As PMPatchSummaryViewModel
        Get
            Return _selectedPatch
        End Get
        Set(value As PMPatchSummaryViewModel)
            ' SetProperty runs before the rebuild check, so listeners see the new patch before its
            ' deployment rows are requested.
            SetProperty(_selectedPatch, value, "SelectedPatch")
            'Only rebuild the collection if the patch has changed
            If value IsNot Nothing AndAlso value.PatchGUID.ToString <> "" Then
                ' The GUID text is compared with _deploymentHotfixID. Equal values skip
                ' BuildDeploymentCollection, so re-selecting that patch keeps the rows already
                ' loaded.
                If value.PatchGUID.ToString <> _deploymentHotfixID Then
                    BuildDeploymentCollection()
                End If
            End If
        End Set
    End Property

#End Region

#Region "Patch Deployment List Properties"

    ''' <summary>
    ''' Replaced inside the background task of BuildPatchDeviceDeploymentDataListSource. Its
    ''' DataRequest handler is detached beforehand and attached again by the task's continuation.
    ''' </summary>
    Private _patchDeviceDeploymentDataListSource As PatchDeviceSummaryListSource

    ''' <summary>
    ''' Each read wraps the current source in a new EvvaLinListSource.
    ''' </summary>
    Public ReadOnly Property DeploymentCollection As IListSource
        Get
            Return New EvvaLinListSource(_patchDeviceDeploymentDataListSource)
        End Get
    End Property

    ''' <summary>
    ''' Combines the selected patch, the deployment-side filter items, the tree node and the current
    ''' user into one AND criteria, then creates a new PatchDeviceSummaryListSource from it. The
    ''' blocks below share one rule. No items leaves that criterion Nothing, so it drops out of the
    ''' AND. One item gives a single equality, and several give an OR group of equalities.
    ''' </summary>
    Private Sub BuildPatchDeviceDeploymentDataListSource()

        Try

            ' Hotfix and OS criteria are read from SelectedPatch. Without a patch nothing is
            ' rebuilt and the current deployment source stays in place.
            If SelectedPatch Is Nothing Then
                Exit Sub
            End If

            ' Detached before the rebuild so the outgoing source can no longer flip
            ' PatchDeviceSummariesGridIsBusy. The task's continuation attaches the handler to the
            ' replacement.
            If _patchDeviceDeploymentDataListSource IsNot Nothing Then
                RemoveHandler _patchDeviceDeploymentDataListSource.DataRequest, AddressOf PatchDeviceSummariesListSourceDataRequestHandler
            End If

            ' StartNew runs the build on a thread-pool thread and this method returns at once.
            ' ContinueWith runs after the task ends, whether it completed or faulted, and attaches
            ' the handler to whichever source the field then holds. Exceptions thrown inside the
            ' lambda stay on the task and do not reach the Catch below.
            Task.Factory.StartNew(Sub()
                                      ' Both selections are cleared before the new rows exist.
                                      ' Clear on the ObservableCollection raises
                                      ' CollectionChanged, which runs ContentCollectionChanged and
                                      ' empties the on-demand menu because the selection is now
                                      ' empty.
                                      SelectedDeployment = Nothing
                                      SelectedDeployments.Clear()

                                      ' One bucket per deployment-side FilterType.
                                      ' GetFilterItems(False) can also return Client, Location and
                                      ' Groups items, but no Case here picks them up; the tree
                                      ' criterion below is built from CurrentTreeItem directly.
                                      Dim _approvedFQF As New List(Of PatchingFilterItem)
                                      Dim _statusFQF As New List(Of PatchingFilterItem)
                                      Dim _manfMicrosoftFQF As New List(Of PatchingFilterItem)
                                      Dim _manfThirdpartyFQF As New List(Of PatchingFilterItem)

                                      For Each filterItem As PatchingFilterItem In GetFilterItems(False)

                                          Select Case filterItem.FilterType
                                              Case FilterType.Approval
                                                  _approvedFQF.Add(filterItem)
                                              Case FilterType.PatchStatus
                                                  _statusFQF.Add(filterItem)
                                              Case FilterType.ManagedMicrosoft
                                                  _manfMicrosoftFQF.Add(filterItem)
                                              Case FilterType.ManagedThirdParty
                                                  _manfThirdpartyFQF.Add(filterItem)
                                          End Select

                                      Next

                                      '' PATCH CRITERIA (`patch`.`hotfixID`) BLOCK
                                      ''
                                      Dim HotfixCriteria As EvvaLinCriteria = EvvaLinCriteria.CreateCriteriaEquals("`patch`.`hotfixid`", SelectedPatch.LTProductKey.ToString())

                                      '' OPERATING SYSTEM CRITERIA (`patch`.`OS`) BLOCK
                                      ''
                                      Dim OsCriteria As EvvaLinCriteria
                                      ' Third-party patches add no OS condition. OsCriteria then
                                      ' stays Nothing and the Where filter on the AND array drops
                                      ' it.
                                      If Not SelectedPatch.IsThirdParty Then
                                          OsCriteria = EvvaLinCriteria.CreateCriteriaEquals("`patch`.`OS`", SelectedPatch.OS)
                                      End If


                                      '' APPROVAL CRITERIA (`patch`.`approved`) BLOCK
                                      ''
                                      Dim ApprovalCriteria As EvvaLinCriteria
                                      ' Example: one approval item with value 1 gives approved =
                                      ' 1. Items 1 and 3 give an OR group of approved = 1 and
                                      ' approved = 3. No items leaves ApprovalCriteria Nothing, so
                                      ' approval is unrestricted.
                                      If _approvedFQF.Count = 1 Then
                                          ApprovalCriteria = EvvaLinCriteria.CreateCriteriaEquals("`patch`.`approved`", _approvedFQF(0).Value)
                                      ElseIf _approvedFQF.Count > 1 Then
                                          ' CreateCriteriaCriteriaOr(Nothing) starts an OR group
                                          ' with no members. The loop then appends one equality
                                          ' per selected item through AddGroupOperationValue.
                                          ApprovalCriteria = EvvaLinCriteria.CreateCriteriaCriteriaOr(Nothing)
                                          For Each apprItm As PatchingFilterItem In _approvedFQF
                                              ApprovalCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`patch`.`approved`", apprItm.Value))
                                          Next
                                      End If


                                      '' PATCH STATE CRITERIA (`computerpatchingstats`.`stage`) BLOCK
                                      ''
                                      Dim ComputerPatchingStageCriteria As EvvaLinCriteria
                                      ' Same none, one or many rule for the stage values taken
                                      ' from the PatchStatus items.
                                      If _statusFQF.Count = 1 Then
                                          ComputerPatchingStageCriteria = EvvaLinCriteria.CreateCriteriaEquals("`computerpatchingstats`.`stage`", _statusFQF(0).Value)
                                      ElseIf _statusFQF.Count > 1 Then
                                          ComputerPatchingStageCriteria = EvvaLinCriteria.CreateCriteriaCriteriaOr(Nothing)
                                          For Each statusItm As PatchingFilterItem In _statusFQF
                                              ComputerPatchingStageCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`computerpatchingstats`.`stage`", statusItm.Value))
                                          Next
                                      End If


                                      '' MANUFACTURED MICROSOFT BLOCK
                                      ''
                                      Dim ComputerPatchingMSCriteria As EvvaLinCriteria
                                      ' ManagedMicrosoft items carry "1" or "0" as set in
                                      ' GetFilterItems. Choosing both gives an OR of the two,
                                      ' which matches either flag.
                                      If _manfMicrosoftFQF.Count = 1 Then
                                          ComputerPatchingMSCriteria = EvvaLinCriteria.CreateCriteriaEquals("`ComputerPatchingStats`.`ManagedMicrosoft`", _manfMicrosoftFQF(0).Value)
                                      ElseIf _manfMicrosoftFQF.Count > 1 Then
                                          ComputerPatchingMSCriteria = EvvaLinCriteria.CreateCriteriaCriteriaOr(Nothing)
                                          For Each manfMicrosoft As PatchingFilterItem In _manfMicrosoftFQF
                                              ComputerPatchingMSCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`ComputerPatchingStats`.`ManagedMicrosoft`", manfMicrosoft.Value))
                                          Next
                                      End If


                                      '' MANUFACTURED THIRD PARTY BLOCK
                                      ''
                                      Dim ComputerPatchingTPCriteria As EvvaLinCriteria

                                      ' ManagedThirdParty values follow the same "1" or "0" scheme
                                      ' and the same none, one or many rule.
                                      If _manfThirdpartyFQF.Count = 1 Then
                                          ComputerPatchingTPCriteria = EvvaLinCriteria.CreateCriteriaEquals("`ComputerPatchingStats`.`ManagedThirdParty`", _manfThirdpartyFQF(0).Value)
                                      ElseIf _manfThirdpartyFQF.Count > 1 Then
                                          ComputerPatchingTPCriteria = EvvaLinCriteria.CreateCriteriaCriteriaOr(Nothing)
                                          For Each manTPFilterItm As PatchingFilterItem In _manfThirdpartyFQF
                                              ComputerPatchingTPCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`ComputerPatchingStats`.`ManagedThirdParty`", manTPFilterItm.Value))
                                          Next
                                      End If


                                      '' TREE CLICK CRITERIA SELECTION
                                      ''
                                      Dim TreeCriteria As EvvaLinCriteria = Nothing
                                      ' The root node adds no condition. Client, location and
                                      ' computer-group nodes compare their Id, as text, with the
                                      ' matching column. CurrentTreeItem is read here without a
                                      ' null check, so it must not be Nothing.
                                      If CurrentTreeItem.Type <> LTTreeViewItem.TreeViewItemType.RootItem Then

                                          Select Case CurrentTreeItem.Type

                                              Case LTTreeViewItem.TreeViewItemType.ClientItem
                                                  TreeCriteria = EvvaLinCriteria.CreateCriteriaEquals("`computers`.`clientid`", CurrentTreeItem.Id.ToString)

                                              Case LTTreeViewItem.TreeViewItemType.LocationItem
                                                  TreeCriteria = EvvaLinCriteria.CreateCriteriaEquals("`computers`.`locationid`", CurrentTreeItem.Id.ToString)

                                              Case LTTreeViewItem.TreeViewItemType.ComputerGroupItem
                                                  TreeCriteria = EvvaLinCriteria.CreateCriteriaEquals("`sgwc`.`groupid`", CurrentTreeItem.Id.ToString)

                                          End Select

                                      End If

                                      ''
                                      '' BULIDING THE EVVALIN CRITERIA
                                      Dim _filterCriteria As EvvaLinCriteria = EvvaLinCriteria.CreateCriteriaCriteriaAnd(
                                          New EvvaLinCriteria() {
                                              EvvaLinCriteria.CreateCriteriaEquals("`usersec`.`userid`", g_Permissions.User.UserID.ToString()),
                                              HotfixCriteria, OsCriteria, ApprovalCriteria, ComputerPatchingStageCriteria,
                                              ComputerPatchingMSCriteria, ComputerPatchingTPCriteria, TreeCriteria
                                          }.Where(Function(fC) fC IsNot Nothing).ToArray)

                                      ''
                                      '' SETTING THE DEVICE DEPLOYMENT DATA LIST SOURCE
                                      _patchDeviceDeploymentDataListSource = New PatchDeviceSummaryListSource(GetUnitOfWork(), _filterCriteria)

                                      ' Each read of DeploymentCollection wraps the current source
                                      ' in a new EvvaLinListSource, so this notification is what
                                      ' makes the grid pick up the rebuilt source.
                                      NotifyPropertyChanged("DeploymentCollection")

                                  End Sub).ContinueWith(Sub() AddHandler _patchDeviceDeploymentDataListSource.DataRequest, AddressOf PatchDeviceSummariesListSourceDataRequestHandler)


        Catch ex As Exception
            ' Only failures raised before the task is started, such as in the RemoveHandler call,
            ' land here.
            LogExceptionAndShowMessage("Error loading patch device deployment data:", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try

    End Sub

#End Region

#Region "Patch Device Deployment Summary Properties"

    Private _selectedDeployment As PMPatchDeviceSummaryViewModel
    Public Property SelectedDeployment As PMPatchDeviceSummaryViewModel
        Get
            Return _selectedDeployment
        End Get
        Set(value As PMPatchDeviceSummaryViewModel)
            ' The single focused deployment row. OpenPatchJobsModalAction reads its ComputerID,
            ' and each deployment rebuild resets it to Nothing.
            SetProperty(_selectedDeployment, value, "SelectedDeployment")
        End Set
    End Property

    Private _deploymentsFilterCriteria As CriteriaOperator
    Public Property DeploymentsFilterCriteria As CriteriaOperator
        Get
            Return _deploymentsFilterCriteria
        End Get
        Set(value As CriteriaOperator)
            ' Set by FilterDeployment with an equality on the PatchState column.
            SetProperty(_deploymentsFilterCriteria, value, "DeploymentsFilterCriteria")
        End Set
    End Property

#End Region

#Region "Context Menu Collection Properties"

    ''' <summary>
    ''' Used in the Patches View by the on demand menu items binding
    ''' </summary>

    Private myOnDemandMenuItems As New List(Of IContextMenuBaseItem)
    ''' <summary>
    ''' A plain List, so adding or removing items raises no notification. LoadGridMenuAction reads
    ''' its current contents whenever the grid opens its menu.
    ''' </summary>
    Public ReadOnly Property OnDemandMenuItems As List(Of IContextMenuBaseItem)
        Get
            Return myOnDemandMenuItems
        End Get
    End Property

#End Region

#Region "LoadedRow things"

    'selected computers
    Private Sub ContentCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)

        ' Runs on every change to SelectedDeployments. mySelectedComputerItems is the collection
        ' given to _myContextMenuHelper in the constructor; it is emptied here and refilled below
        ' with one ComputerItemHolder per selected deployment. The menu list is rebuilt from
        ' scratch.
        mySelectedComputerItems.Clear()

        'then check again to populate your on-demand menu item list  
        myOnDemandMenuItems.Clear()

        ' With nothing selected both lists stay empty, so a right-click on the deployment rows
        ' gives a menu with no items.
        If (SelectedDeployments.Count <> 0) Then

            For Each dep In SelectedDeployments
                mySelectedComputerItems.Add(New ComputerItemHolder(dep.ComputerID))
            Next

            ' The helper is missing only when the constructor failed before creating it. In that
            ' case the selection is still tracked but no menu is built.
            If _myContextMenuHelper IsNot Nothing Then

                _myContextMenuHelper.HideSomeMenus = True

                ' Submenus take their captions from localization section and key pairs and their
                ' children from the helper's builders. The fixed order is Commands, Scripts,
                ' Dataviews, Redirectors, then the single items.
                Dim RemoteCommandsSubMenu As IContextSubMenu = ContextSubMenu.CreateLocalizedSubMenu("Global", "Commands")
                RemoteCommandsSubMenu.AppendCollection(_myContextMenuHelper.BuildRemoteCommandsMenuForPatching)

                Dim LTScriptsSubMenu As IContextSubMenu = ContextSubMenu.CreateLocalizedSubMenu("Global", "Scripts")
                LTScriptsSubMenu.AppendCollection(_myContextMenuHelper.BuildScriptsMenuForComputer)

                Dim DataviewsSubMenu As IContextSubMenu = ContextSubMenu.CreateLocalizedSubMenu("Global", "Dataviews")
                DataviewsSubMenu.AppendCollection(_myContextMenuHelper.BuildDataviewCommandsMenuForComputer)

                Dim RedirectorsSubMenu As IContextSubMenu = ContextSubMenu.CreateLocalizedSubMenu("ComputerScreen", "Redirectors")
                RedirectorsSubMenu.AppendCollection(_myContextMenuHelper.BuildRedirectorsMenuForComputer)

                ' Single items pair a helper command with a caption.
                ' ConvertContextMenuItemToBarButton later shows that caption as the button
                ' Content.
                Dim FasTalkMenuItem As IContextMenuItem = New ContextMenuItem() With {.Command = _myContextMenuHelper.FasTalkCommand, .DisplayText = Localization.LocalizationService.Instance.GetString("Global", "FasTalk", True)}

                Dim SetMaintenanceModelMenuItem As IContextMenuItem = New ContextMenuItem() With {.Command = _myContextMenuHelper.SetMaintenanceModeCommand, .DisplayText = Localization.LocalizationService.Instance.GetString("ComputerScreen", "SetMaintenanceMode", True)}
                Dim ClearMaintenanceModeMenuItem As IContextMenuItem = New ContextMenuItem() With {.Command = _myContextMenuHelper.ClearMaintenanceModeCommand, .DisplayText = "Clear Maintenance Mode"}

                Dim CreateTicketMenuItem As IContextMenuItem = New ContextMenuItem() With {.Command = _myContextMenuHelper.CreateTicketCommand, .DisplayText = Localization.LocalizationService.Instance.GetString("Global", "CreateTicket", True)}

                For Each myMenu As IContextMenuBaseItem In New IContextMenuBaseItem() {RemoteCommandsSubMenu, LTScriptsSubMenu, DataviewsSubMenu, RedirectorsSubMenu, FasTalkMenuItem, SetMaintenanceModelMenuItem, ClearMaintenanceModeMenuItem, CreateTicketMenuItem}
                    myOnDemandMenuItems.Add(myMenu)
                Next

                ' Plugin entries go after the fixed ones, so their position depends on what
                ' BuildPluginComputerMenuOptions returns.
                For Each myMenu As IContextMenuBaseItem In _myContextMenuHelper.BuildPluginComputerMenuOptions()
                    myOnDemandMenuItems.Add(myMenu)
                Next

                NotifyPropertyChanged("ComputerContextMenuItems")

            End If

        End If

    End Sub


    Private _selectedDeployments As ObservableCollection(Of PMPatchDeviceSummaryViewModel)
    ''' <summary>
    ''' ContentCollectionChanged is attached only to the collection the constructor creates. A
    ''' collection assigned later through this setter does not get that handler.
    ''' </summary>
    Public Property SelectedDeployments As ObservableCollection(Of PMPatchDeviceSummaryViewModel)
        Get
            Return _selectedDeployments
        End Get
        Set(value As ObservableCollection(Of PMPatchDeviceSummaryViewModel))
            SetProperty(_selectedDeployments, value, "SelectedDeployments")
        End Set
    End Property


#End Region

    Private _currentTreeItem As LTTreeViewItem
    ''' <summary>
    ''' Read by GetFilterItems, the deployment criteria and FilterPatchDeploymentInfos, and each of
    ''' them reads .Type without a null check. Setting it does not rebuild anything; RefreshAction
    ''' assigns it and then runs both builds.
    ''' </summary>
    Public Property CurrentTreeItem As LTTreeViewItem
        Get
            Return _currentTreeItem
        End Get
        Set(value As LTTreeViewItem)
            SetProperty(_currentTreeItem, value, "CurrentTreeItem")
        End Set
    End Property

    Private _currentPatchFilter As PatchUserFilterViewModel
    Public Property CurrentPatchFilter As PatchUserFilterViewModel
        Get
            Return _currentPatchFilter
        End Get
        Set(value As PatchUserFilterViewModel)
            ' When this is Nothing, GetFilterItems returns an empty list and
            ' FilterPatchDeploymentInfos returns its source unchanged.
            SetProperty(_currentPatchFilter, value, "CurrentPatchFilter")
        End Set
    End Property

    Private _patchSummariesGridIsBusy As Boolean = False
    ''' <summary>
    ''' PatchSummariesListSourceDataRequestHandler sets this to True when the patch source starts
    ''' fetching keys and back to False when that fetch ends.
    ''' </summary>
    Public Property PatchSummariesGridIsBusy As Boolean
        Get
            Return _patchSummariesGridIsBusy
        End Get
        Set(value As Boolean)
            SetProperty(_patchSummariesGridIsBusy, value, "PatchSummariesGridIsBusy")
        End Set
    End Property

    Private _patchDeviceSummariesGridIsBusy As Boolean = False
    ''' <summary>
    ''' Driven the same way by PatchDeviceSummariesListSourceDataRequestHandler for the deployment
    ''' source.
    ''' </summary>
    Public Property PatchDeviceSummariesGridIsBusy As Boolean
        Get
            Return _patchDeviceSummariesGridIsBusy
        End Get
        Set(value As Boolean)
            SetProperty(_patchDeviceSummariesGridIsBusy, value, "PatchDeviceSummariesGridIsBusy")
        End Set
    End Property

    Private _myMenuItems As New ObservableCollection(Of IContextMenuBaseItem)
    Public ReadOnly Property ComputerContextMenuItems As ObservableCollection(Of IContextMenuBaseItem)
        Get
            Return _myMenuItems
        End Get
    End Property

    'The computers selected in the deployments grid, used by the context menu helper
    Private mySelectedComputerItems As New ObservableCollection(Of ITargetedObject)

    'The Column Name that is used to store the Cells in the Grid
    Public ReadOnly Property ComplianceColumnName As String
        Get
            Return "PatchesCurrentCompliance"
        End Get
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Stores the load callbacks, factory, tree node and filter, then wires the deployment
    ''' selection to the menu builder. No data is queried here; that waits for
    ''' AfterInitialCreationSetup or RefreshAction.
    ''' </summary>
    Public Sub New(ByRef UnitOfWorkFactory As IUnitOfWorkFactory, treeItem As LTTreeViewItem, currentFilter As PatchUserFilterViewModel, showLoad As Action, hideLoad As Action)
        Try

            ShowLoadAction = showLoad
            HideLoadAction = hideLoad

            _unitOfWorkFactory = UnitOfWorkFactory

            CurrentTreeItem = treeItem
            CurrentPatchFilter = currentFilter

            '  Startup Actions

            '' SET THE SELECTED DEPLOYMENTS -- USED FOR DETERMINING WHICH DEPLOYMENTS ARE SELECTED FOR UPDATING
            SelectedDeployments = New ObservableCollection(Of PMPatchDeviceSummaryViewModel)

            ' The helper is given mySelectedComputerItems, which ContentCollectionChanged keeps in
            ' step with the selected deployment rows.
            _myContextMenuHelper = New MireVia.Classes.ContextMenuHelper.ContextMenuHelper(mySelectedComputerItems, _unitOfWorkFactory)

            ' Hooked after SelectedDeployments exists and after the helper is created, so the
            ' first selection change already finds a helper to build menus from.
            AddHandler SelectedDeployments.CollectionChanged, AddressOf ContentCollectionChanged

            ' Lets AfterInitialCreationSetup perform the first patch build exactly once.
            _initialSetupNeeded = True

        Catch ex As Exception
            LogExceptionAndShowMessage("Constructing patches view", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the patch list the first time it is called and does nothing afterwards.
    ''' BuildPatchCollection returns as soon as the async build reaches its first Await, so the load
    ''' indicator is hidden while the query may still run. PatchSummariesGridIsBusy covers the time
    ''' after that.
    ''' </summary>
    Public Sub AfterInitialCreationSetup(Optional clickedPatch As PatchListViewItemViewModel = Nothing)

        Try
            If _initialSetupNeeded Then


                BuildPatchCollection()

                ' Hide the load action
                _hideLoadAction.Invoke()

                ' Cleared only after the build call and the hide callback have both returned. If
                ' either throws, the flag stays True and the next call tries again.
                _initialSetupNeeded = False

            End If

        Catch ex As Exception
            LogExceptionAndShowMessage("Initializing patches view", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try

    End Sub

#End Region

#Region "Refresh Command"

    Private _refreshPatchData As New RelayCommand(New Action(Of Object)(AddressOf RefreshPatchDataAction), Nothing, Nothing, False, Nothing)

    Public ReadOnly Property RefreshPatchDataCommand As ICommand
        Get
            Return _refreshPatchData
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds only the patch list. Because that clears SelectedPatch, the deployment grid keeps
    ''' its old rows until a patch is selected again.
    ''' </summary>
    Private Sub RefreshPatchDataAction(prop As Object)
        BuildPatchCollection()
    End Sub

    Private _refreshDeploymentData As New RelayCommand(New Action(Of Object)(AddressOf RefreshDeploymentDataAction), Nothing, Nothing, False, Nothing)

    Public ReadOnly Property RefreshDeploymentDataCommand As ICommand
        Get
            Return _refreshDeploymentData
        End Get
    End Property

    Private Sub RefreshDeploymentDataAction(prop As Object)
        ' Without a selected patch there is no hotfix criterion to build, so the command does
        ' nothing.
        If SelectedPatch Is Nothing Then
            Exit Sub
        End If

        BuildDeploymentCollection()
    End Sub

#End Region

#Region "Open CVSS Modal Action"

    Private _openCVSSModal As New RelayCommand(New Action(Of Object)(AddressOf OpenCVSSModalAction), Nothing, Nothing, False, Nothing)

    Public ReadOnly Property OpenCVSSModalCommand As ICommand
        Get
            Return _openCVSSModal
        End Get
    End Property

    Private Sub OpenCVSSModalAction(prop As Object)

        ' The command parameter must convert with CDbl, and only values above zero open the modal.
        ' For example, "7.5" opens it, while "0" or a negative value does nothing.
        If CDbl(prop) > 0 Then
            ' The modal receives the patch GUID and KBID as text, plus the OS and third-party flag
            ' of SelectedPatch, which must be set for this line to run.
            Dim vm As New CVSSModalViewModel(_unitOfWorkFactory, SelectedPatch.PatchGUID.ToString(), Convert.ToString(SelectedPatch.KBID), SelectedPatch.OS, SelectedPatch.IsThirdParty)
            Dim modal = New CVSSModal(vm)

            ' The overlay surrounds ShowDialog, which blocks until the modal closes.
            _showOverlayAction.Invoke()

            modal.ShowDialog()

            _hideOverlayAction.Invoke()
        End If

    End Sub

#End Region

#Region "Open Online KBID Action"

    Private _openKBID As New RelayCommand(New Action(Of Object)(AddressOf OpenKBIDAction), Nothing, Nothing, False, Nothing)

    Public ReadOnly Property OpenKBIDCommand As ICommand
        Get
            Return _openKBID
        End Get
    End Property

    Private Sub OpenKBIDAction(prop As Object)

        ' Appends SelectedPatch.KBID to a fixed knowledge-base address. Process.Start hands that
        ' address to the shell, which opens the default browser.
        System.Diagnostics.Process.Start("http://support.microsoft.com/en-us/kb/" + SelectedPatch.KBID)

    End Sub

#End Region

#Region "Open Online Bulletin"

    Private _openBulletin As New RelayCommand(New Action(Of Object)(AddressOf OpenBulletinAction), Nothing, Nothing, False, Nothing)

    Public ReadOnly Property OpenBulletinCommand As ICommand
        Get
            Return _openBulletin
        End Get
    End Property

    Private Sub OpenBulletinAction(prop As Object)
        ' Same approach, with SelectedPatch.Bulletin appended to a fixed security-bulletin
        ' address.
        System.Diagnostics.Process.Start("https://technet.microsoft.com/en-us/library/security/" + SelectedPatch.Bulletin)
    End Sub

#End Region

#Region "Open Approval Policy Modal"
    Private _openApprovalPolicyModal As RelayCommand = New RelayCommand(New Action(Of Object)(AddressOf Me.OpenApprovalPolicyModalAction), Nothing, Nothing, False, Nothing)

    Public ReadOnly Property OpenApprovalPolicyModalCommand As ICommand
        Get
            Return Me._openApprovalPolicyModal
        End Get
    End Property

    Private Sub OpenApprovalPolicyModalAction(prop As Object)

        ' Shown before the Try and hidden after it, so the overlay is removed whether the modal
        ' closes normally or throws.
        _showOverlayAction.Invoke

        Try

            Dim viewmodel As New ApprovalPolicyModalViewModel(_unitOfWorkFactory, SelectedPatch.PatchGUID.ToString(), SelectedPatch.OS, -1)
            Dim modal As New ApprovalPolicyModal(viewmodel)

            modal.ShowDialog

        Catch ex As Exception
            ' Failures inside the modal show a fixed message and log only ex.Message.
            DialogService.ShowDialog("An exception occurred within the Approval Policy Modal.")
            LogEvent(String.Format("Error in OpenApprovalPolicyModalAction: {0}", ex.Message))
        End Try

        _hideOverlayAction.Invoke

    End Sub
#End Region

#Region "Open Patch Jobs Modal"
    Private _openPatchJobsModal As RelayCommand = New RelayCommand(New Action(Of Object)(AddressOf OpenPatchJobsModalAction), Nothing, Nothing, False, Nothing)

    Public ReadOnly Property OpenPatchJobsModalCommand As ICommand
        Get
            Return _openPatchJobsModal
        End Get
    End Property

    Private Sub OpenPatchJobsModalAction(prop As Object)
        ' Expects both SelectedPatch and SelectedDeployment to be set. The modal opens for that
        ' patch GUID and the focused row's ComputerID.
        Dim viewmodel As New PatchJobModalViewModel(_unitOfWorkFactory, SelectedPatch.PatchGUID.ToString(), SelectedDeployment.ComputerID)
        Dim modal As New PatchJobModal(viewmodel)
        _showOverlayAction.Invoke()
        modal.ShowDialog()
        _hideOverlayAction.Invoke()
    End Sub
#End Region

#Region "Clear Fail State"
    Private _clearFailState As New RelayCommand(New Action(Of Object)(AddressOf ClearFailStateAction), Nothing, Nothing, False, Nothing)

    Public ReadOnly Property ClearFailStateCommand As ICommand
        Get
            Return _clearFailState
        End Get
    End Property

    Private Sub ClearFailStateAction(prop As Object)

        ' An empty or missing selection returns before the overlay is shown, so no hide call is
        ' needed on this path.
        If SelectedDeployments Is Nothing OrElse Not SelectedDeployments.Any Then
            Exit Sub
        End If

        Try

            _showOverlayAction.Invoke()

            ' Declining exits inside the Try, and the Finally still hides the overlay.
            If DialogService.ShowDialog($"Sending 'Clear Fail State' command to {SelectedDeployments.Count} machine(s). Continue?", "Command Confirmation", DialogButtons.YesNo, Nothing) _
                <> DialogResult.Yes Then Exit Sub

            ' Tracks whether any row changed, so CommitChanges and the refresh run only when there
            ' is something to save.
            Dim success = False
            ' One unit of work serves the whole loop, so every update below is committed together
            ' by the single CommitChanges call.
            Dim uow = GetUnitOfWork()
            For Each depl In SelectedDeployments

                ' Finds the first hotfix row for this computer whose HotFixID equals the patch's
                ' LTProductKey text and whose Failed value is non-zero. A device with no such row
                ' is skipped.
                Dim hf = uow.Hotfixes.GetAll.FirstOrDefault(Function(x) x.ComputerID = depl.ComputerID AndAlso x.HotFixID = SelectedPatch.LTProductKey.ToString AndAlso x.Failed <> 0)

                If hf IsNot Nothing Then
                    success = True
                    ' Example: three selected devices where only one has Failed = 2 yields one
                    ' update setting it to 0, one commit and one deployment refresh.
                    hf.Failed = 0
                    uow.Hotfixes.Update(hf)
                End If

            Next

            If success Then
                uow.CommitChanges(False)
                ' Rebuilds the deployment source so the cleared rows show their new state.
                RefreshDeploymentDataAction(Nothing)
            End If

        Finally
            _hideOverlayAction.Invoke()
        End Try

    End Sub
#End Region

#Region "Reboot Device"

    Private _rebootDevice As New RelayCommand(New Action(Of Object)(AddressOf RebootDeviceAction), Nothing, Nothing, False, Nothing)

    Public ReadOnly Property RebootDeviceCommand As ICommand
        Get
            Return _rebootDevice
        End Get
    End Property

    Private Sub RebootDeviceAction(prop As Object)
        ' Nothing selected means no confirmation and no overlay.
        If SelectedDeployments Is Nothing OrElse SelectedDeployments.Count <= 0 Then
            Return
        End If

        _showOverlayAction.Invoke()

        ' The count in the prompt is the number of selected rows, and one message is sent per row.
        If DialogService.ShowDialog("Sending 'Reboot' command to " + SelectedDeployments.Count.ToString() + " machine(s). Continue?", "Command Confirmation", DialogButtons.YesNo, Nothing) = DialogResult.Yes Then

            Try

                ' Messages are published in selection order. An exception stops the loop, so
                ' devices before the failing one have already been sent the reboot.
                For Each Deployment As PMPatchDeviceSummaryViewModel In SelectedDeployments

                    ' Create the RebootMessage
                    Dim controlMessage As RemoteCommands.IRemoteCommandMessage = RemoteCommands.RemoteCommandMessageEncoder.CreateRebootRemoteCommandMessage(Deployment.ComputerID, Constants.TargetTypes.Computer, 99)


                    ' Publish the message
                    _messagingService.Publish(controlMessage)
                Next

            Catch ex As Exception
                ' The dialog shows ex.Message, while the log gets ex.ToString with the stack
                ' trace.
                DialogService.ShowDialog("Error sending reboot command: " + ex.Message, "Command Error")
                LogEvent("Error sending reboot command: " + ex.ToString())
            End Try
        End If

        ' Reached on both the Yes and the No path, so the overlay is hidden either way.
        _hideOverlayAction.Invoke()

    End Sub

#End Region

#Region "Remove Patch From Device"

    Private _removePatch As New RelayCommand(New Action(Of Object)(AddressOf RemovePatchAction), Nothing, Nothing, False, Nothing)

    Public ReadOnly Property RemovePatchCommand As ICommand
        Get
            Return _removePatch
        End Get
    End Property

    Private Sub RemovePatchAction(prop As Object)

        ' Needs a non-empty selection and a selected patch. Otherwise the command does nothing and
        ' no overlay is shown.
        If SelectedDeployments IsNot Nothing AndAlso SelectedDeployments.Any AndAlso SelectedPatch IsNot Nothing Then

            Try

                _showOverlayAction.Invoke()

                ' if the patch is 3rd party, check that the devices have a third party policy applied
                If SelectedPatch.IsThirdParty Then
                    ' Third-party uninstall needs each device to have a software policy. It can
                    ' come from a patching group row or from a computer-level override with
                    ' SoftwarePolicyID other than -1.
                    Dim uow = GetUnitOfWork()
                    For Each Deployment As PMPatchDeviceSummaryViewModel In SelectedDeployments
                        ' Group membership is checked first. The override view is queried only
                        ' when the device has no qualifying group.
                        Dim patchingGroupCount = uow.V_PMComputerPatchingGroups.GetAll.Count(Function(x) x.ComputerID = Deployment.ComputerID AndAlso x.SoftwarePolicyID <> -1)

                        If patchingGroupCount = 0 Then
                            Dim computerOverrideCount = uow.V_PMComputerLevelOverrides.GetAll.Count(Function(x) x.ComputerLevelOverride = Deployment.ComputerID AndAlso x.SoftwarePolicyID <> -1)

                            If computerOverrideCount = 0 Then
                                ' The first device lacking both aborts the whole command, even if
                                ' other devices qualify. The Exit Sub still runs the Finally that
                                ' hides the overlay.
                                DialogService.ShowDialog("One of the selected devices does not have an Third Party policy applied to it. Can not uninstall third-party patches.", "Error")
                                Exit Sub
                            End If
                        End If
                    Next
                End If

                ' The prompt comes after the policy check, so a device that fails the check stops
                ' the command before any prompt.
                If DialogService.ShowDialog($"Sending 'Uninstall Patch Command' to {SelectedDeployments.Count} machine(s). Continue?", "Command Confirmation", DialogButtons.YesNo, Nothing) <> DialogResult.Yes Then Exit Sub

                ' Uninstall identifies the patch by its LTProductKey, while InstallPatchAction
                ' sends the PatchGUID.
                Dim _products As List(Of String) = New List(Of String) From
                        {
                             SelectedPatch.LTProductKey.ToString()
                        }

                Try
                    For Each Deployment As PMPatchDeviceSummaryViewModel In SelectedDeployments
                        ' Uses the install encoder with 0 as the third argument, where
                        ' InstallPatchAction passes 1. The trailing -1 is the same in both.
                        _messagingService.Publish(RemoteCommands.RemoteCommandMessageEncoder.CreateInstallHotfixCommandRemoteCommandMessage(Deployment.ComputerID, Constants.TargetTypes.Computer, 0, _products, -1))
                    Next
                Catch ex As Exception
                    ' Any exception from publishing is shown as an insufficient-permissions error,
                    ' and the devices after the failing one receive no message.
                    DialogService.ShowDialog("Insufficient Permissions", "Command Error")
                End Try

            Finally
                _hideOverlayAction.Invoke()
            End Try

        End If

    End Sub

#End Region

#Region "Install Patch on Device"

    Private _installPatch As New RelayCommand(New Action(Of Object)(AddressOf InstallPatchAction), Nothing, Nothing, False, Nothing)

    Public ReadOnly Property InstallPatchCommand As ICommand
        Get
            Return _installPatch
        End Get
    End Property

    Private Sub InstallPatchAction(prop As Object)


        ' Same entry guard as RemovePatchAction.
        If SelectedDeployments IsNot Nothing AndAlso SelectedDeployments.Any AndAlso SelectedPatch IsNot Nothing Then

            Try

                _showOverlayAction.Invoke()

                ' if the patch is 3rd party, check that the devices have a third party policy applied
                If SelectedPatch.IsThirdParty Then
                    ' Same third-party policy check as RemovePatchAction, aborting on the first
                    ' device without a group or override policy.
                    Dim uow = GetUnitOfWork()
                    For Each Deployment As PMPatchDeviceSummaryViewModel In SelectedDeployments
                        Dim patchingGroupCount = uow.V_PMComputerPatchingGroups.GetAll.Count(Function(x) x.ComputerID = Deployment.ComputerID AndAlso x.SoftwarePolicyID <> -1)

                        If patchingGroupCount = 0 Then
                            Dim computerOverrideCount = uow.V_PMComputerLevelOverrides.GetAll.Count(Function(x) x.ComputerLevelOverride = Deployment.ComputerID AndAlso x.SoftwarePolicyID <> -1)

                            If computerOverrideCount = 0 Then
                                DialogService.ShowDialog("One of the selected devices does not have an Third Party policy applied to it. Can not install third-party patches.", "Error")
                                Exit Sub
                            End If
                        End If
                    Next


                    ' Maps version text to hotfix id text for this product key, sorted descending
                    ' by SuperVersion. Nothing means the query returned no rows.
                    Dim AVLLookup = GetThirdPartyAvailableVersions(SelectedPatch.LTProductKey.ToString)


                    If AVLLookup Is Nothing Then

                        DialogService.ShowDialog($"No Applicable version found for {SelectedPatch.Title}", "Error")
                        Exit Sub

                    End If

                    'Open the wizard to give the user the option to install on the current version or another version
                    Dim viewmodel As New SelectPatchActionVersionModalViewModel(AVLLookup.Keys.ToList)
                    ' The picker is filled with the version keys of AVLLookup and confirmed with
                    ' an OK button.
                    viewmodel.AcceptButton = "OK"
                    Dim modal As New SelectPatchActionVersionModal(viewmodel)

                    _showOverlayAction.Invoke()
                    modal.ShowDialog()
                    _hideOverlayAction.Invoke()
                    ' This exits when the dialog was not accepted or no version was selected.
                    If Not viewmodel.DialogResult OrElse viewmodel.SelectedValue = -1 Then
                        Exit Sub
                    End If

                    ' SelectedValue is used as an index into ValueCollection, and the text found
                    ' there as a key into AVLLookup. The picker's values must therefore keep the
                    ' keys as passed in.
                    Dim version As String = viewmodel.ValueCollection(viewmodel.SelectedValue)

                    Dim hotfixGuid As String = AVLLookup(version)

                    ' Overwrites the selected patch's PatchGUID with the chosen version's hotfix
                    ' id. New Guid throws FormatException if that text is not a GUID, and the new
                    ' value is what _products sends below.
                    SelectedPatch.PatchGUID = New Guid(hotfixGuid)

                End If

                ' For non-third-party patches this confirmation is the first prompt. Third-party
                ' patches reach it only after a version was chosen.
                If DialogService.ShowDialog($"Sending 'Install Patch' command to {SelectedDeployments.Count} machine(s). Continue?", "Command Confirmation", DialogButtons.YesNo, Nothing) <> DialogResult.Yes Then Exit Sub

                ' Install sends the PatchGUID, which for third-party patches is now the chosen
                ' version's hotfix id.
                Dim _products As List(Of String) = New List(Of String) From
                        {
                            SelectedPatch.PatchGUID.ToString()
                        }

                ' Third-party patches are audited as "Third Party - Title", others by KBID. For
                ' example, KBID 5001234 with title Update gives "5001234 - Update".
                Dim auditString As String = $"{If(SelectedPatch.IsThirdParty, "Third Party", SelectedPatch.KBID)} - {SelectedPatch.Title}"

                Try
                    For Each Deployment As PMPatchDeviceSummaryViewModel In SelectedDeployments
                        _messagingService.Publish(RemoteCommands.RemoteCommandMessageEncoder.CreateInstallHotfixCommandRemoteCommandMessage(Deployment.ComputerID, Constants.TargetTypes.Computer, 1, _products, -1))
                        ' Each device's audit entry is written right after its command is
                        ' published. A publish failure therefore leaves no message and no audit
                        ' for that device or any after it.
                        g_Audit.AuditAction(auditString, 183, Deployment.ComputerID, objdbfrm, "", "", "")
                    Next
                Catch ex As Exception
                    DialogService.ShowDialog(ex.Message, "Command Error")
                End Try

            Finally
                _hideOverlayAction.Invoke()
            End Try

        End If

    End Sub

#End Region

#Region "Wake Device"

    Private _wakeDevice As New RelayCommand(New Action(Of Object)(AddressOf WakeDeviceAction), Nothing, Nothing, False, Nothing)

    Public ReadOnly Property WakeDeviceCommand As ICommand
        Get
            Return _wakeDevice
        End Get
    End Property

    Private Sub WakeDeviceAction(prop As Object)
        ' Collects the names of devices sent Wake-on-LAN, shown together in one dialog at the end.
        Dim TempComputers As String = ""
        If SelectedDeployments IsNot Nothing AndAlso SelectedDeployments.Count > 0 Then
            _showOverlayAction.Invoke()

            If DialogService.ShowDialog("Sending 'Wake' command to " + SelectedDeployments.Count.ToString() + " machine(s). Continue?", "Command Confirmation", DialogButtons.YesNo, Nothing) = DialogResult.Yes Then

                Try

                    For Each Deployment As PMPatchDeviceSummaryViewModel In SelectedDeployments

                        ' Devices with vPro get a plugin function message keyed by a fixed
                        ' identifier and the computer id. The rest are woken through a master
                        ' computer at their location.
                        If Deployment.IsVProEnabled Then

                            Dim _leMessage As InternalCommands.IInternalCommandMessage = New InternalCommands.Plugin.ExecuteIFunctionMessage("93302fd0-c2e2-4390-9838-9ee7f213129a", Deployment.ComputerID.ToString(), Nothing, Nothing, Nothing, Nothing, Nothing)
                            _messagingService.Publish(_leMessage)

                        Else

                            ' Looks up the device's location, then a master computer at that
                            ' location.
                            Dim MasterComputerID As Integer = modDBaseHelper.GetMasterComputer(modDBaseHelper.getLocationID(Deployment.ComputerID, objdbCMD), objdbCMD, Deployment.ComputerID)
                            ' A result of 0 means no master computer was found. This device is
                            ' skipped and the next one in the selection is handled.
                            If MasterComputerID = 0 Then
                                'uh oh... Can't find a computer to do the vPro magic
                                ConsoleAddLine("Unable to find online computer at location.")
                                Continue For
                            End If

                            ' A device cannot be used to wake itself. This device is skipped too.
                            If MasterComputerID = Deployment.ComputerID Then
                                ConsoleAddLine("Unable to send WakeOnLan Packet for computer using that computer")
                                Continue For
                            End If

                            ' Loads all inventory network cards into memory with ToList, then
                            ' keeps this device's cards that have a MAC and an IP that is neither
                            ' empty nor 0.0.0.0.
                            Dim ComputersNics = From vComputer In GetUnitOfWork.InventoryNetworkCards.GetAll.ToList Where Not String.IsNullOrEmpty(vComputer.MAC) AndAlso Not String.IsNullOrEmpty(vComputer.IPAddress) AndAlso vComputer.IPAddress <> "0.0.0.0" AndAlso vComputer.ComputerId = Deployment.ComputerID

                            For Each vComp In ComputersNics
                                ' MAC values equal to "err" in any casing are skipped. Each
                                ' remaining card gets a packet sent through the master computer
                                ' with its MAC and IP.
                                If (Not String.IsNullOrEmpty(vComp.MAC) AndAlso vComp.MAC.ToLower <> "err") Then
                                    _messagingService.Publish(RemoteCommands.RemoteCommandMessageEncoder.
                                    CreateWakeOnLanRemoteCommandMessage(MasterComputerID, Constants.TargetTypes.Computer, vComp.MAC, vComp.IPAddress))
                                End If
                            Next

                            ' A device whose own MAC is empty or "err" stops the loop after its
                            ' per-card packets were sent. The early exit here also skips the
                            ' summary dialog.
                            If String.IsNullOrEmpty(Deployment.MAC) OrElse Deployment.MAC.ToLower = "err" Then
                                _hideOverlayAction.Invoke()
                                Exit Sub
                            End If

                            ' After the per-card packets, one more is sent using the device's own
                            ' MAC with no IP. Example: two usable cards give three Wake-on-LAN
                            ' messages for that device.
                            _messagingService.Publish(RemoteCommands.RemoteCommandMessageEncoder.CreateWakeOnLanRemoteCommandMessage(MasterComputerID, Constants.TargetTypes.Computer, Deployment.MAC, Nothing))
                            TempComputers &= Deployment.ComputerName & Environment.NewLine

                        End If

                    Next

                Catch
                    ' Any exception ends the loop for the remaining devices and is reported as
                    ' insufficient permissions. The summary below still lists the devices already
                    ' handled.
                    DialogService.ShowDialog("Insufficient Permissions", "Command Error")
                End Try

                ' Shown only if at least one device was woken through Wake-on-LAN; vPro devices
                ' are not listed.
                If TempComputers <> "" Then
                    DialogService.ShowDialog("The following machines don't have vPro enabled. Wake On LAN used instead: " & Environment.NewLine & TempComputers, "")
                End If

            End If

            ' Runs after the summary dialog, and also when the user declines.
            _hideOverlayAction.Invoke()
        End If

    End Sub

#End Region

#Region "Open Computer Screen Overlay"

    Private _openComputerScreen As New RelayCommand(New Action(Of Object)(AddressOf OpenComputerScreenAction), Nothing, Nothing, False, Nothing)

    Public ReadOnly Property OpenComputerScreenCommand As ICommand
        Get
            Return _openComputerScreen
        End Get
    End Property

    Private Sub OpenComputerScreenAction(prop As Object)
        ' Expects the mouse-button event args of a grid click. Only the left button opens the
        ' computer screen, for the ComputerIDs of all selected deployment rows at once.
        If TryCast(prop, MouseButtonEventArgs).ChangedButton = System.Windows.Input.MouseButton.Left AndAlso SelectedDeployments IsNot Nothing Then
            objFrmMain.OpenWindow_NewComputerScreen(SelectedDeployments.Select(Function(x) x.ComputerID).ToList(), False, Nothing, Nothing, Nothing)
        End If
    End Sub

#End Region

#Region "Apply Deployments Grid Filter Action"

    Private _doDeploymentFilter As New RelayCommand(New Action(Of Object)(AddressOf DoDeploymentFilterAction), Nothing, Nothing, False, Nothing)

    Public ReadOnly Property DoDeploymentFilterCommand As ICommand
        Get
            Return _doDeploymentFilter
        End Get
    End Property

    Public Sub DoDeploymentFilterAction(prop As Object)
        ' CInt converts the bound parameter to the state code that FilterDeployment handles.
        FilterDeployment(CInt(prop))
    End Sub

#End Region

#Region "Load Grid Menu Actions"

    Private _loadGridMenuCommand As New RelayCommand(New Action(Of Object)(AddressOf LoadGridMenuAction), Nothing, Nothing, False, Nothing)

    Public ReadOnly Property LoadGridMenuCommand As ICommand
        Get
            Return _loadGridMenuCommand
        End Get
    End Property

    Public Sub LoadGridMenuAction(prop As Object)

        ' Other parameter types are ignored, leaving the grid's own menu as it is. A click on a
        ' column header also keeps the grid's default menu.
        If TypeOf prop Is GridMenuEventArgs Then

            ' Get the GridMenuArgs
            Dim DXMenu As GridMenuEventArgs = CType(prop, GridMenuEventArgs)

            ' Check to see if a column header was clicked
            Dim ItemWasClicked = TypeOf DXMenu.TargetElement Is GridColumnHeader

            ' If not clicked, show the on-demand menu
            If Not ItemWasClicked Then

                ' clear the default menu
                DXMenu.MenuInfo.Menu.ClearItems()


                ' and rebuild the menu manually,
                For Each _menuItem As IContextMenuBaseItem In OnDemandMenuItems

                    ' Any item that is not a ContextMenuItem is cast to ContextSubMenu, so
                    ' OnDemandMenuItems may hold only these two types.
                    If TypeOf _menuItem Is ContextMenuItem Then

                        Dim cmi As ContextMenuItem = CType(_menuItem, ContextMenuItem)
                        ' The menu is cast to PopupMenu to reach its Items collection.
                        CType(DXMenu.MenuInfo.Menu, PopupMenu).Items.Add(ConvertContextMenuItemToBarButton(cmi))

                    Else

                        Dim csm As ContextSubMenu = CType(_menuItem, ContextSubMenu)
                        CType(DXMenu.MenuInfo.Menu, PopupMenu).Items.Add(ConvertContextSubMenuToBarSubItem(csm))

                    End If

                Next

            End If
        End If

    End Sub

#End Region

#Region "Open External Links"

    Private _openDocumentationLinkCommand As ICommand = New RelayCommand(New Action(Of Object)(AddressOf OpenDocumentationLinkAction), Nothing, Nothing, False, Nothing)

    Public ReadOnly Property OpenDocumentationLinkCommand As ICommand
        Get
            Return _openDocumentationLinkCommand
        End Get
    End Property

    Private Sub OpenDocumentationLinkAction(param As Object)
        Try
            ' Only string parameters open anything. A failure is written to the log and no dialog
            ' is shown.
            If TypeOf param Is String Then
                System.Diagnostics.Process.Start(CType(param, String))
            End If
        Catch ex As Exception
            LogEvent("Error: The patchmanager failed to navigate to the desired documentaiton URL. Ex. Message: " & ex.Message)
        End Try
    End Sub

#End Region

#Region "Patch List Toolbar Menu Actions"

    Public Sub StoreColumnAction(sender As Object, e As MouseButtonEventArgs)

    End Sub

#End Region

    Public Sub FilterDeployment(state As Integer)
        ' Maps a state code to an equality on the PatchState column, using the description text of
        ' the matching PatchStates value: 0 not attempted, 1 pushed, 2 failed, 3 installed. Other
        ' codes leave DeploymentsFilterCriteria unchanged.
        Select Case state
            Case 0
                DeploymentsFilterCriteria = New BinaryOperator("PatchState", GetDescription(PatchStates.NotAttempted), BinaryOperatorType.Equal)
            Case 1
                DeploymentsFilterCriteria = New BinaryOperator("PatchState", GetDescription(PatchStates.Pushed), BinaryOperatorType.Equal)
            Case 2
                DeploymentsFilterCriteria = New BinaryOperator("PatchState", GetDescription(PatchStates.Failed), BinaryOperatorType.Equal)
            Case 3
                DeploymentsFilterCriteria = New BinaryOperator("PatchState", GetDescription(PatchStates.Installed), BinaryOperatorType.Equal)
        End Select
    End Sub

    '' Work Complete Event
    Public Event WorkComplete()

    ''' <summary>
    ''' Accepts a new tree node or filter, or any other value to refresh with the current ones. It
    ''' then rebuilds the patch list followed by the deployment list. Both builds continue in the
    ''' background, so WorkComplete is raised once they are started, not after their data has
    ''' loaded.
    ''' </summary>
    Public Sub RefreshAction(prop As Object, Optional HandleLoadAction As Boolean = True)

        If TypeOf (prop) Is LTTreeViewItem Then
            CurrentTreeItem = CType(prop, LTTreeViewItem)
        ElseIf TypeOf (prop) Is PatchUserFilterViewModel Then
            CurrentPatchFilter = CType(prop, PatchUserFilterViewModel)
        End If

        BuildPatchCollection()

        RefreshDeploymentCollection()


        ' Callers passing False keep control of their own loading indicator.
        If HandleLoadAction Then
            _hideLoadAction.Invoke()
        End If

        RaiseEvent WorkComplete()

    End Sub

    Private Sub RefreshDeploymentCollection()

        BuildPatchDeviceDeploymentDataListSource()

    End Sub

    Private Sub BuildPatchCollection()

        BuildPatchDataListSource()

    End Sub

    ''' <summary>
    ''' Applies the user filter and tree node to a V_PatchDeploymentInfo query as LINQ expressions.
    ''' Within a category the selected options are ORed, and categories are ANDed by chaining Where
    ''' calls. A category where every option is selected, or none is, is skipped.
    ''' </summary>
    Private Function FilterPatchDeploymentInfos(source As IQueryable(Of V_PatchDeploymentInfo)) As IQueryable(Of V_PatchDeploymentInfo)
        If CurrentPatchFilter Is Nothing Then
            Return source
        End If

        For Each Category As PatchFilterCategoryViewModel In CurrentPatchFilter.FilterCategories

            ' FullDeselected stays True only when every option is selected, and FullSelected only
            ' when none is. Both end True for a category with no options, which is then skipped as
            ' well.
            Dim FullDeselected = True

            Dim FullSelected = True

            Dim SubQuery As New List(Of PatchFilterItemViewModel)

            For Each FilterOption As PatchFilterItemViewModel In Category.FilterOptions

                If FilterOption.IsSelected Then

                    FullSelected = False

                    SubQuery.Add(FilterOption)

                Else

                    FullDeselected = False

                End If

            Next

            ' Example: a stage category with options 2 and 4 selected out of five gives
            ' Where(Stage = 2 Or Stage = 4).
            If FullDeselected OrElse FullSelected Then
                Continue For
            End If

            Dim Expressions As New List(Of Expression(Of Func(Of V_PatchDeploymentInfo, Boolean)))

            For Each subfilter As PatchFilterItemViewModel In SubQuery
                Select Case subfilter.CategoryID

                    Case 0

                        ' Category 0 values map as in GetFilterItems. Values 0 and 2 test
                        ' ManagedMicrosoft for 1 and 0, and values 1 and 3 test ManagedThirdParty
                        ' for 1 and 0.
                        Select Case Int32.Parse(subfilter.Value)

                            Case 0
                                Expressions.Add(Function(cps) cps.Computer.PatchingStats.ManagedMicrosoft = 1)
                            Case 2
                                Expressions.Add(Function(cps) cps.Computer.PatchingStats.ManagedMicrosoft = 0)
                            Case 1
                                Expressions.Add(Function(cps) cps.Computer.PatchingStats.ManagedThirdParty = 1)
                            Case 3
                                Expressions.Add(Function(cps) cps.Computer.PatchingStats.ManagedThirdParty = 0)

                        End Select
                    Case 1

                        ' Converted to a local before the lambda, so the expression compares Stage
                        ' with an Integer.
                        Dim patchStateNum As Integer = Convert.ToInt32(subfilter.Value)
                        Expressions.Add(Function(cps) cps.Computer.PatchingStats.Stage = patchStateNum)

                    Case 2, 3

                        ' Both OS categories compare PatchingStats.OS with the option's text.
                        Expressions.Add(Function(cps) cps.Computer.PatchingStats.OS = subfilter.Value)

                    Case 4

                        Dim approvalPolicy As Integer = Convert.ToInt32(subfilter.Value)
                        ' The value goes through Int32 and back to text, so "04" is compared as
                        ' "4".
                        Expressions.Add(Function(cps) cps.ApprovalPolicy = approvalPolicy.ToString)

                End Select
            Next

            ' Folds left to right: expressions a, b, c become Or(Or(a, b), c).
            Dim ORExpression As Expression(Of Func(Of V_PatchDeploymentInfo, Boolean)) = Expressions(0)

            For Each OtherExpression As Expression(Of Func(Of V_PatchDeploymentInfo, Boolean)) In Expressions.Skip(1)
                ORExpression = PredicateBuilder.Or(ORExpression, OtherExpression)
            Next

            ' Each category's Where is applied to the running query, so categories combine as AND.
            source = source.Where(ORExpression)

        Next

        ' The tree condition is added after all category filters, and the root node adds none.
        If CurrentTreeItem.Type = LTTreeViewItem.TreeViewItemType.RootItem Then
            Return source
        End If

        Select Case CurrentTreeItem.Type

            Case LTTreeViewItem.TreeViewItemType.ClientItem
                source = source.Where(Function(cps) cps.Computer.ClientID = CurrentTreeItem.Id)

            Case LTTreeViewItem.TreeViewItemType.LocationItem
                source = source.Where(Function(cps) cps.Computer.LocationID = CurrentTreeItem.Id)

            Case LTTreeViewItem.TreeViewItemType.ComputerGroupItem
                ' Matches computers that belong to the group, through Groups.Any.
                source = source.Where(Function(cps) cps.Computer.Groups.Any(Function(g) g.GroupID = CurrentTreeItem.Id))

        End Select

        Return source

    End Function


    Private Sub BuildDeploymentCollection()

        Try

            ' Wraps the build in a dialog and a log entry for callers such as the SelectedPatch
            ' setter and RefreshDeploymentDataAction.
            BuildPatchDeviceDeploymentDataListSource()

        Catch ex As Exception
            DialogService.ShowDialog("Error loading patch deployment information: " + ex.Message, "Error")
            LogEvent("Error loading patch deployment information: " + ex.Message)
        End Try

    End Sub

    Private Function GetUnitOfWork() As IUnitOfWork
        ' Each call creates a new unit of work. ClearFailStateAction keeps one across its loop so
        ' a single commit covers all devices, while each list source gets its own.
        Return _unitOfWorkFactory.CreateUnitOfWork()
    End Function

    '' COLLECTING ALL OF THE USER/TREE CONTROL SELECTION CRITERIA AND RETURNING A LIST OF
    '' PatchingFilterItem ITEMS

    Private Function GetFilterItems(Optional IsPatchFilter As Boolean = False) As List(Of PatchingFilterItem)

        '' PatchingFilterItem
        Dim _filterItem As PatchingFilterItem

        '' INITIALIZE A RETURN LIST OF PatchingFilterItem
        If CurrentPatchFilter Is Nothing Then

            ' Without a user filter the list is empty, and returning here also skips the tree-node
            ' items added at the end.
            Return New List(Of PatchingFilterItem)

        End If

        '' GET A LIST OF INTEGERS - CATEGORY IDS
        '' THESE CATEGORIES HAVE A 1 TO MANY RELATION TO THEIR RESPECTIVE VALUES
        '' THESE MEAN OR (||)
        Dim UnionBasedFilterCategoryIDs As New List(Of Integer)

        '' FOR EACH PatchFilterCategoryViewModel IN FilterCategories
        For Each _PatchFilterCategoryViewModel As PatchFilterCategoryViewModel In CurrentPatchFilter.FilterCategories

            '' DONT ADD THE OS CATEGORY IN CASE OF PATCH LIST VM 
            '' IF, AND ONLY IF, ALL PatchFilterItemViewModel.IsSelected FOR OS CATEGORY IS TRUE
            If _PatchFilterCategoryViewModel.CategoryID <> 3 _
                AndAlso _PatchFilterCategoryViewModel.CategoryID <> 2 _
                 AndAlso _PatchFilterCategoryViewModel.AllItemsSelected Then

                ' Fully selected categories are excluded, because selecting every option imposes
                ' no restriction. The OS categories 2 and 3 are kept even when fully selected.
                ' Example: an approval category with all options ticked contributes no items.
                UnionBasedFilterCategoryIDs.Add(_PatchFilterCategoryViewModel.CategoryID)
            End If

        Next

        '' GET A LIST OF PatchingFilterItem
        Dim _filterItemList As New List(Of PatchingFilterItem)

        '' FOR EACH PatchFilterItemViewModel IN FilterOptions
        For Each _PatchFilterItemViewModel As PatchFilterItemViewModel In CurrentPatchFilter.FilterOptions.Where(Function(pfi) Not UnionBasedFilterCategoryIDs.Contains(pfi.CategoryID))

            '' IF IsSelected
            If _PatchFilterItemViewModel.IsSelected Then

                ' False builds deployment-side items from categories 0, 1 and 4; True builds
                ' patch-list items from categories 5, 6, 2 and 3. A category not handled in the
                ' chosen mode produces no item.
                If Not IsPatchFilter Then

                    '' IN CONTEXT OF PATCH DEPLOYMENT VM FILTERS
                    '' SET PatchingFilterItem.FilterType BASED ON PatchFilterItemViewModel.CategoryID
                    '' SET PatchingFilterItem.Value EQUAL TO PatchFilterItemViewModel.Value
                    Select Case _PatchFilterItemViewModel.CategoryID

                        Case 0 '' FILTERCATEGORY - MANUFACTURED BY
                            '' FILTER ITEM - MICROSOFT (0), NON MICROSOFT (2) AND SPECIFIC TO THIRD-PARTY (1) AND NOT THIRD-PARTY (3)
                            '' VALUE = PATCHING STATS MANAGED MS OR MANAGED THIRD PARTY
                            Select Case Int32.Parse(_PatchFilterItemViewModel.Value)

                                Case 0
                                    _filterItem = New PatchingFilterItem With {.FilterType = FilterType.ManagedMicrosoft, .Value = "1"}
                                Case 2
                                    _filterItem = New PatchingFilterItem With {.FilterType = FilterType.ManagedMicrosoft, .Value = "0"}
                                Case 1
                                    _filterItem = New PatchingFilterItem With {.FilterType = FilterType.ManagedThirdParty, .Value = "1"}
                                Case 3
                                    _filterItem = New PatchingFilterItem With {.FilterType = FilterType.ManagedThirdParty, .Value = "0"}

                            End Select

                        Case 1 '' FILTERCATEGORY - PATCH DEPLOYMENT STATUS
                            ' Status values pass through unchanged and end up compared with the
                            ' stage column of the deployment query.
                            _filterItem = New PatchingFilterItem With {.FilterType = FilterType.PatchStatus, .Value = _PatchFilterItemViewModel.Value}

                        Case 4  '' FilterCategory - Approval Policies
                            ' Approval values pass through unchanged and are compared with the
                            ' approved column.
                            _filterItem = New PatchingFilterItem With {.FilterType = FilterType.Approval, .Value = _PatchFilterItemViewModel.Value}

                    End Select

                Else

                    '' IN CONTEXT OF PATCH VM FILTERS
                    '' SET PatchingFilterItem.FilterType BASED ON PatchFilterItemViewModel.CategoryID
                    '' SET PatchingFilterItem.Value EQUAL TO PatchFilterItemViewModel.Value
                    Select Case _PatchFilterItemViewModel.CategoryID

                        Case 5 '' FILTER CATEGORY - PATCH CATEGORIES
                            _filterItem = New PatchingFilterItem With {.FilterType = FilterType.FilterCategory, .Value = _PatchFilterItemViewModel.Value}

                        Case 6 '' FILTER CATEGORY - MANUFACTURERS
                            _filterItem = New PatchingFilterItem With {.FilterType = FilterType.ManufacturedBy, .Value = _PatchFilterItemViewModel.Value}

                        ' Both OS categories become OperatingSystem items, compared with the OS
                        ' column of the patch query.
                        Case 2, 3 '' FILTER CATEGORY - OPERATING SYSTEMS
                            _filterItem = New PatchingFilterItem With {.FilterType = FilterType.OperatingSystem, .Value = _PatchFilterItemViewModel.Value}

                    End Select

                End If

                ' _filterItem is Nothing when the category is not handled in this mode or a
                ' category 0 value lies outside 0 to 3. It is reset after each option, so an
                ' earlier option's item is never added twice.
                If _filterItem IsNot Nothing Then
                    'and add it to my new WHERE clause
                    _filterItemList.Add(_filterItem)

                End If

                '' CLEAR PatchingFilterItem
                _filterItem = Nothing


            End If

        Next

        '' TREE CLICK SELECTION
        If CurrentTreeItem.Type <> LTTreeViewItem.TreeViewItemType.RootItem Then

            ' Tree items go after the filter items, with the node Id as text, and the root node
            ' adds none.
            Select Case CurrentTreeItem.Type

                Case LTTreeViewItem.TreeViewItemType.ClientItem
                    _filterItemList.Add(New PatchingFilterItem With {.FilterType = FilterType.Client, .Value = CurrentTreeItem.Id.ToString})

                Case LTTreeViewItem.TreeViewItemType.LocationItem
                    _filterItemList.Add(New PatchingFilterItem With {.FilterType = FilterType.Location, .Value = CurrentTreeItem.Id.ToString})

                Case LTTreeViewItem.TreeViewItemType.ComputerGroupItem
                    _filterItemList.Add(New PatchingFilterItem With {.FilterType = FilterType.Groups, .Value = CurrentTreeItem.Id.ToString})

            End Select

        End If

        Return _filterItemList
    End Function

#Region "Context Menu Helpers"

    Private Function ConvertContextMenuItemToBarButton(cmi As ContextMenuItem) As BarButtonItem
        Dim result As New BarButtonItem
        result.Content = cmi.DisplayText
        result.Command = cmi.Command
        ' The menu item's Tag becomes the command parameter.
        result.CommandParameter = cmi.Tag
        Return result
    End Function

    ''' <summary>
    ''' Recurses into child submenus, so nested submenus keep their structure at any depth.
    ''' </summary>
    Private Function ConvertContextSubMenuToBarSubItem(parentCsm As ContextSubMenu) As BarSubItem
        Dim result As New BarSubItem
        result.Content = parentCsm.DisplayText

        For Each child As IContextMenuBaseItem In parentCsm.Children
            If TypeOf child Is ContextMenuItem Then
                Dim cmi As ContextMenuItem = CType(child, ContextMenuItem)
                result.Items.Add(ConvertContextMenuItemToBarButton(cmi))
            Else
                Dim csm As ContextSubMenu = CType(child, ContextSubMenu)
                result.Items.Add(ConvertContextSubMenuToBarSubItem(csm))
            End If

        Next

        Return result
    End Function

#End Region

    ''' <summary>
    ''' Wraps a ComputerID as an ITargetedObject of type Computer for the context menu helper.
    ''' </summary>
    Private Class ComputerItemHolder
        Implements ITargetedObject

        Public Property TargetId As Integer Implements ITargetedObject.TargetId

        Public Property TargetType As Constants.TargetTypes Implements ITargetedObject.TargetType

        Sub New(computerId As Integer)
            TargetId = computerId
            TargetType = Constants.TargetTypes.Computer
        End Sub


    End Class


    ''' <summary>
    ''' Runs a parameterized query for the product key and returns version text mapped to HotfixId.
    ''' The pairs are sorted descending by SuperVersion before being copied into the returned
    ''' dictionary, and an empty result returns Nothing.
    ''' </summary>
    Private Function GetThirdPartyAvailableVersions(LTProductKey As String) As Dictionary(Of String, String)

        Dim lookup As Dictionary(Of String, String)

        Dim qb As EvvaLin.Interfaces.ParameterizedQuery = New EvvaLin.Interfaces.ParameterizedQuery()
        qb.Query = "SELECT `HotfixId`, `Version` FROM HotfixData WHERE LTProductKey=@LTProductKey"
        ' The key is sent as a parameter rather than concatenated into the SQL text.
        qb.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@LTProductKey", LTProductKey))

        ' Keyed by SuperVersion so the sort below compares versions through SuperVersion rather
        ' than as plain text.
        Dim d As New Dictionary(Of SuperVersion, String)

        Using conn As IEvvaLinConnection = New MireVia.EvvaLinConnection.EvvaLinConnectionFactory().CreateConnection(objConfig)
            Using ds = conn.ExecuteQuery(qb)

                If Not SqlHelper.IsDataSetPopulated(ds) Then
                    lookup = Nothing
                    ' GoTo leaves both Using blocks, which still dispose the data set and
                    ' connection, and it skips the sort.
                    GoTo done
                End If

                Dim hotfixIdColumn As Integer = ds.Tables(0).Columns.IndexOf("hotfixId")
                Dim versionColumn As Integer = ds.Tables(0).Columns.IndexOf("version")

                For Each row As DataRow In ds.Tables(0).Rows
                    ' Each row adds its version and HotfixId as text. Add throws if two rows give
                    ' keys that SuperVersion treats as equal.
                    d.Add(New SuperVersion(row(versionColumn).ToString()), row(hotfixIdColumn).ToString())
                Next

            End Using
        End Using

        ' Sorted descending, then keyed by each version's ToString text.
        lookup = d.OrderByDescending(Function(v) v.Key).ToDictionary(Function(k) k.Key.ToString(), Function(v) v.Value)

done:
        Return lookup

    End Function

#Region "Event Handlers"

    'Handles the data request event from the PatchSummariesListSource so we can show a busy bar while the data source is being loaded
    Private Sub PatchSummariesListSourceDataRequestHandler(started As Boolean, gettingKeys As Boolean)
        ' Only key requests move the flag. Started with gettingKeys sets it True, finished with
        ' gettingKeys sets it False, and other requests leave it as it is.
        If started Then
            If gettingKeys Then
                PatchSummariesGridIsBusy = True
            End If
        Else
            If Not gettingKeys Then
            Else
                PatchSummariesGridIsBusy = False
            End If
        End If
    End Sub

    'Handles the data request event from the PatchDeviceSummariesListSource so we can show a busy bar while the data source is being loaded
    Private Sub PatchDeviceSummariesListSourceDataRequestHandler(started As Boolean, gettingKeys As Boolean)
        ' Same key-request rule, applied to PatchDeviceSummariesGridIsBusy.
        If started Then
            If gettingKeys Then
                PatchDeviceSummariesGridIsBusy = True
            End If
        Else
            If Not gettingKeys Then
            Else
                PatchDeviceSummariesGridIsBusy = False
            End If
        End If
    End Sub

#End Region

#Region "Nested Classes"

    Public Class MyContextMenu

        Public Property Caption As String

        Public Sub New(c As String)

            Caption = c

        End Sub
    End Class

#End Region

    ''' <summary>
    ''' Clears the patch selection, then builds the OS, category and manufacturer criteria from
    ''' GetFilterItems(True) on a thread-pool thread and creates the new PatchSummaryListSource
    ''' there. Each group follows the none, one or many rule, and the groups present are ANDed.
    ''' </summary>
    Private Async Function BuildPatchDataListSource() As Task

        Try

            ' Runs on the caller's thread before the first Await, so the selection is cleared
            ' before BuildPatchCollection returns.
            SelectedPatch = Nothing

            If _patchCollection IsNot Nothing Then
                ' Detached first so the outgoing source no longer drives PatchSummariesGridIsBusy.
                RemoveHandler _patchCollection.DataRequest, AddressOf PatchSummariesListSourceDataRequestHandler
            End If

            ' After the Await the method resumes on the captured context. When the caller was on
            ' the UI thread, the PatchCollection notification below is raised there.
            Await Task.Run(Sub()

                               SelectedPatch = Nothing

                               '' GET RELEVANT LISTS OF PatchingFilterItem
                               Dim _osFilterItemList As IList(Of PatchingFilterItem) = New List(Of PatchingFilterItem)
                               Dim _categoryFilterItemList As IList(Of PatchingFilterItem) = New List(Of PatchingFilterItem)
                               Dim _manufacturerFilterItemList As IList(Of PatchingFilterItem) = New List(Of PatchingFilterItem)

                               '' SEGMENTATION - FOR EACH PatchingFilterItem IN CONSOLIDATED FILTER ITEM LIST
                               For Each filterItem As PatchingFilterItem In GetFilterItems(True)

                                   ' GetFilterItems(True) also returns Client, Location and Groups
                                   ' items for the tree node, and no Case here takes them.
                                   Select Case filterItem.FilterType

                                       Case FilterType.OperatingSystem
                                           _osFilterItemList.Add(filterItem)
                                       Case FilterType.FilterCategory
                                           _categoryFilterItemList.Add(filterItem)
                                       Case FilterType.ManufacturedBy
                                           _manufacturerFilterItemList.Add(filterItem)
                                   End Select

                               Next

                               '' OPERATING SYSTEMS CRITERIA BLOCK
                               '' OPERATING SYSTEMS
                               Dim _operatingSystemCriteria As EvvaLinCriteria

                               '' IF _osFilterItemList.COUNT = 1 THEN
                               If _osFilterItemList.Count = 1 Then

                                   ' Criteria target the `hfd` alias. For example, two OS items
                                   ' give an OR of two `hfd`.`OS` equalities.
                                   _operatingSystemCriteria = EvvaLinCriteria.CreateCriteriaEquals("`hfd`.`OS`", _osFilterItemList(0).Value)

                                   '' ELSE IF _osFilterItemList.COUNT > 1 THEN
                               ElseIf _osFilterItemList.Count > 1 Then

                                   _operatingSystemCriteria = EvvaLinCriteria.CreateCriteriaCriteriaOr(Nothing)
                                   For Each _osItem As PatchingFilterItem In _osFilterItemList

                                       _operatingSystemCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`hfd`.`OS`", _osItem.Value))

                                   Next

                               End If
                               '' END IF

                               '' CATEGORY CRITERIA BLOCK
                               '' CATEGORY
                               Dim _categoryCriteria As EvvaLinCriteria

                               '' IF _categoryFilterItemList.COUNT = 1 THEN
                               If _categoryFilterItemList.Count = 1 Then

                                   _categoryCriteria = EvvaLinCriteria.CreateCriteriaEquals("`hfd`.`CategoryName`", _categoryFilterItemList(0).Value)

                                   '' ELSE IF _categoryFilterItemList.COUNT > 1 THEN
                               ElseIf _categoryFilterItemList.Count > 1 Then

                                   _categoryCriteria = EvvaLinCriteria.CreateCriteriaCriteriaOr(Nothing)
                                   For Each _categoryItem As PatchingFilterItem In _categoryFilterItemList

                                       _categoryCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`hfd`.`CategoryName`", _categoryItem.Value))

                                   Next

                               End If
                               '' END IF

                               '' MANUFACTURER CRITERIA BLOCK
                               '' MANUFACTURER
                               Dim _manufacturerCriteria As EvvaLinCriteria

                               '' IF _manufacturerFilterItemList.COUNT = 1 THEN
                               If _manufacturerFilterItemList.Count = 1 Then

                                   _manufacturerCriteria = EvvaLinCriteria.CreateCriteriaEquals("`hfd`.`Manufacturer`", _manufacturerFilterItemList(0).Value)

                                   '' ELSE IF _manufacturerFilterItemList.COUNT > 1 THEN
                               ElseIf _manufacturerFilterItemList.Count > 1 Then

                                   _manufacturerCriteria = EvvaLinCriteria.CreateCriteriaCriteriaOr(Nothing)
                                   For Each _manufacturerItem As PatchingFilterItem In _manufacturerFilterItemList

                                       _manufacturerCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`hfd`.`Manufacturer`", _manufacturerItem.Value))

                                   Next

                               End If
                               '' END IF

                               Dim _filterCriteria2Check = New EvvaLinCriteria() {_operatingSystemCriteria, _categoryCriteria, _manufacturerCriteria}

                               ' Groups with no items stay Nothing and are dropped here.
                               Dim _unionBasedCategoryCriteria As EvvaLinCriteria() = _filterCriteria2Check.Where(Function(fC) fC IsNot Nothing).ToArray

                               ' When no OS, category or manufacturer item applies, a bare
                               ' EvvaLinCriteria is passed instead of an AND group.
                               Dim _filterCriteria As EvvaLinCriteria = New EvvaLinCriteria()

                               '' WHEN THERE ARE CRITERIA TO BUILD OR ADD FROM
                               If _unionBasedCategoryCriteria.Length > 0 Then
                                   '' CREATE/BUILD PATCH FILTER CRITERIA -- (•)
                                   '' ********
                                   _filterCriteria = EvvaLinCriteria.CreateCriteriaCriteriaAnd(_unionBasedCategoryCriteria)
                               End If

                               ' The new source gets its own unit of work from the factory.
                               _patchCollection = New PatchSummaryListSource(GetUnitOfWork(), _filterCriteria)
                               ' Attached inside the task before PatchCollection is announced, so
                               ' the key fetch the grid starts after the notification already
                               ' updates the busy flag.
                               AddHandler _patchCollection.DataRequest, AddressOf PatchSummariesListSourceDataRequestHandler

                           End Sub)
        Catch ex As Exception
            ' Failures in building the criteria or creating the source surface here, because the
            ' Await rethrows them.
            LogExceptionAndShowMessage("An error occured while attempting to load the patch manager's patch summaries", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try

        ' Raised after a failure too, so the grid re-reads PatchCollection with whatever source
        ' the field then holds.
        NotifyPropertyChanged("PatchCollection")

    End Function

End Class

End Namespace
