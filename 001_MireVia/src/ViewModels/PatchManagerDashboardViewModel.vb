' Drives the patch manager dashboard. It owns the client tree, the patch filter panel and three
' child page view models (stats, devices and patches), and keeps SelectedPage pointing at the one
' being shown. AfterInitialCreationSetup must run once after construction: it builds the filter
' debounce timer, loads filters, picks a starting tree item, starts the background tree load and
' chooses the first page. Tree selection and filter changes both lead into RefreshAction, which
' refreshes only the selected page on a background task. Chart, label and list commands each build
' a fresh devices or patches view model from the current tree item and filter, preset its
' DevExpress criteria and sort order, then push history and switch the page through the injected
' callbacks.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports IxbeDor.Services
Imports System.Timers
Imports DevExpress.Xpf.Data
Imports System.Windows.Input
Imports EvvaLin
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Models
Imports IxbeDor
Imports EvvaLin.Data.Access.Interfaces
Imports DevExpress.Data.Filtering
Imports MireVia.Common
Imports System.Threading.Tasks

Namespace ViewModels
''' <summary>
''' _currentTreeItem and _currentFilter are the shared state every child view model is built from.
''' They are assigned only in TreeSelectionChanged, FilterChanged and AfterInitialCreationSetup.
''' </summary>
Public Class PatchManagerDashboardViewModel
    Inherits ViewModelBase

    ''' <summary>
    ''' Source of units of work for the database reads here, and passed on to each child view model
    ''' and the tree and filter view models.
    ''' </summary>
    Private _unitOfWorkFactory As IUnitOfWorkFactory
    ''' <summary>
    ''' Runs LoadTreeViews off the UI thread. Its DoWork and RunWorkerCompleted handlers are
    ''' attached in AfterInitialCreationSetup.
    ''' </summary>
    Private _loadTreeViewsWork As New BackgroundWorker()

    ''' <summary>
    ''' Debounces filter changes. It is created in AfterInitialCreationSetup as a one-shot 1000 ms
    ''' timer whose Elapsed event calls ApplyFilter.
    ''' </summary>
    Private _filterTimer As Timers.Timer
    ''' <summary>
    ''' Latest filter chosen in the filter panel. It is passed to every child view model built here
    ''' and to refreshes through ApplyFilter.
    ''' </summary>
    Private _currentFilter As PatchUserFilterViewModel
    ''' <summary>
    ''' Tree node the dashboard is scoped to. It starts as the first client by name, or a Global
    ''' placeholder, and is replaced only when a node with a different Id or FullName is selected.
    ''' </summary>
    Private _currentTreeItem As LTTreeViewItem
    ''' <summary>
    ''' Stays True until AfterInitialCreationSetup completes without an exception. After a
    ''' successful run, later calls do nothing; after a failed run, the setup can run again.
    ''' </summary>
    Private _initialSetupNeeded As Boolean

    ''' <summary>
    ''' Public and settable, so another IDialogService can replace the default instance created
    ''' here.
    ''' </summary>
    Public Property DialogService As IDialogService = New DialogService()
    ''' <summary>
    ''' When False, AfterInitialCreationSetup opens the devices page instead of stats, and
    ''' ShowDashboardViewAction does nothing.
    ''' </summary>
    Public Property IsStatsVisible As Boolean = True

    ''' <summary>
    ''' Column names and literal values used to build the BinaryOperator criteria in
    ''' DashPiePieceClicked and BarGraphClickedAction.
    ''' </summary>
    Private Const PATCH_STATE_NAME As String = "PatchState"
    Private Const PATCHES_STAT_FAILED_COLUMN_NAME As String = "PatchesStatCurrentFailed"
    Private Const PATCHES_STAT_SUCCESS_COLUMN_NAME As String = "PatchesStatCurrentSuccess"
    Private Const PATCHES_STAT_UNATTEMPTED_COLUMN_NAME As String = "PatchesStatCurrentUnattempted"
    Private Const POLICY_APPROVAL_COLUMN_NAME As String = "Approved"
    Private Const FILTER_CVSS As String = "CVSS"
    Private Const FILTER_SEVERITY As String = "Severity"
    Private Const FILTER_CRITICAL As String = "Critical"
    Private Const FILTER_IMPORTANT As String = "Important"
    Private Const FILTER_MODERATE As String = "Moderate"
    Private Const FILTER_LOW As String = "Low"

    Private _selectedPage As ViewModelBase

    ''' <summary>
    ''' The page view model currently shown. Every navigation path ends by assigning it, and
    ''' RefreshAction compares references against it to decide which child to refresh.
    ''' </summary>
    Public Property SelectedPage As ViewModelBase
        Set(value As ViewModelBase)
            Me.SetProperty(_selectedPage, value, NameOf(SelectedPage))
        End Set
        Get
            Return _selectedPage
        End Get
    End Property

    Private _treeViewModel As PatchClientTreeViewModel
    ''' <summary>
    ''' Created by LoadTreeViews on the background worker, so it stays Nothing until that first load
    ''' has run.
    ''' </summary>
    Public Property TreeViewModel As PatchClientTreeViewModel
        Get
            Return _treeViewModel
        End Get
        Set(value As PatchClientTreeViewModel)
            Me.SetProperty(_treeViewModel, value, NameOf(TreeViewModel))
        End Set
    End Property

    Private _patchFilterVM As PatchFiltersViewModel
    ''' <summary>
    ''' Created by LoadFilters. Its FilterChanged event is the only path into FilterChanged.
    ''' </summary>
    Public Property PatchFilterVM As PatchFiltersViewModel
        Get
            Return _patchFilterVM
        End Get
        Set(value As PatchFiltersViewModel)
            Me.SetProperty(_patchFilterVM, value, NameOf(PatchFilterVM))
        End Set
    End Property

    ''' <summary>
    ''' Stores the factory and callbacks and marks setup as pending; the loading waits for
    ''' AfterInitialCreationSetup. Under the FeatureBranch setting, the stats page is built here
    ''' with Nothing for both the tree item and the filter, its pie-chart click is hooked, and it
    ''' becomes the selected page at once. AfterInitialCreationSetup later supplies the real tree
    ''' item and filter.
    ''' </summary>
    Sub New(showOverlay As Action, hideOverlay As Action, showLoad As Action, hideLoad As Action, initialOpen As Boolean, unitOfWorkFactory As IUnitOfWorkFactory)
        'when this is constructed for the first time on the client screen, set the current repo and add watch bindings on success, this will work for admins too
        _unitOfWorkFactory = unitOfWorkFactory
        HideOverlayAction = hideOverlay
        ShowOverlayAction = showOverlay
        HideLoadAction = hideLoad
        ShowLoadAction = showLoad
        _initialSetupNeeded = True

        If My.Settings.FeatureBranch Then
            DashboardStatsViewModel = New PatchDashboardStatsViewModel(_unitOfWorkFactory, Nothing, Nothing, _showOverlayAction, _hideOverlayAction, Me.ShowLoadAction, _hideLoadAction)
            AddHandler DashboardStatsViewModel.PiePieceClicked, AddressOf DashPiePieceClicked
            DashboardStatsViewModel.SetLoadingVariables()
            SelectedPage = DashboardStatsViewModel
        End If
    End Sub

    ''' <summary>
    ''' DoWork handler, running on the worker thread. The completion tracker is told a task started,
    ''' and through Finally that it ended, even when LoadTreeViews throws. In that case
    ''' BackgroundWorker hands the exception to WorkDone as e.Error.
    ''' </summary>
    Private Sub TreeViewsWork(sender As Object, e As DoWorkEventArgs)
        IndicatorService.PatchManagerCompletionTracker.RegisterTask(True)
        Try
            LoadTreeViews()
        Finally
            IndicatorService.PatchManagerCompletionTracker.CompleteTask()
        End Try
    End Sub

    ''' <summary>
    ''' Only failures need handling here, because a successful run has already set or refreshed
    ''' TreeViewModel inside LoadTreeViews.
    ''' </summary>
    Private Sub WorkDone(sender As Object, e As RunWorkerCompletedEventArgs)
        If e.Error IsNot Nothing Then
            LogBackgroundEvent("PatchManagerDashboardViewModel.WorkDone error loading tree views: " & e.Error.Message)
        End If
    End Sub

    ''' <summary>
    ''' Builds the filter panel, then wires its overlay callbacks and its FilterChanged event. It is
    ''' called only from AfterInitialCreationSetup, after the debounce timer exists.
    ''' </summary>
    Private Sub LoadFilters()
        LogBackgroundEvent("PatchManagerDashboardViewModel.LoadFilters creating view model")
        PatchFilterVM = New PatchFiltersViewModel(_unitOfWorkFactory, False)
        LogBackgroundEvent("PatchManagerDashboardViewModel.LoadFilters done creating view model")
        PatchFilterVM.ShowOverlayAction = _showOverlayAction
        PatchFilterVM.HideOverlayAction = _hideOverlayAction
        AddHandler PatchFilterVM.FilterChanged, AddressOf FilterChanged
    End Sub

    ''' <summary>
    ''' The first call creates the tree and subscribes TreeSelectionChanged. Later calls refresh the
    ''' existing tree, so that tree keeps a single subscription.
    ''' </summary>
    Private Sub LoadTreeViews()
        If IsNothing(TreeViewModel) Then
            LogBackgroundEvent("PatchManagerDashboardViewModel.LoadTreeViews creating view model")
            TreeViewModel = New PatchClientTreeViewModel(_unitOfWorkFactory)
            LogBackgroundEvent("PatchManagerDashboardViewModel.LoadTreeViews done creating view model")
            AddHandler TreeViewModel.TreeSelectedItemChanged, AddressOf TreeSelectionChanged
        Else
            TreeViewModel.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Entry point for tree, filter and reload requests. A PatchClientTreeViewModel argument means
    ''' reload the tree: when the worker is idle it starts and the method returns; when the worker
    ''' is busy, the call falls through and refreshes the current page instead. For any other
    ''' argument, the loading indicator is shown depending on the page and the setting. Then only
    ''' the view model that is SelectedPage is refreshed, each on its own task.
    ''' </summary>
    Public Sub RefreshAction(prop As Object)
        Try
            If Not IsNothing(prop) AndAlso TypeOf prop Is PatchClientTreeViewModel AndAlso Not _loadTreeViewsWork.IsBusy Then
                LogBackgroundEvent("PatchManagerDashboardViewModel.RefreshAction calling _loadTreeViewsWork.RunWorkerAsync()")
                _loadTreeViewsWork.RunWorkerAsync()
                Return
            End If

            ' Skips the loading indicator until at least one child page exists.
            If Not IsNothing(DashboardDevicesViewModel) OrElse Not IsNothing(DashboardPatchesViewModel) OrElse Not IsNothing(DashboardStatsViewModel) Then
                If My.Settings.FeatureBranch Then
                    'For Stats & Patches model, only show the Loading icon on window open and when switching to Patches Tab
                    'Once on Patches Tab, a filter selection and subsequent refresh will show loading, but not tree selection
                    'This is to avoid UI flash when refresh occurs for both models at same time immediately following a filter change

                    If Me.SelectedPage Is Me.DashboardPatchesViewModel Then
                        LogBackgroundEvent("PatchManagerDashboardViewModel.RefreshAction calling _showLoadAction only for DashboardPatchesViewModel")
                        _showLoadAction.Invoke()
                    End If
                Else
                    ' Without FeatureBranch, the indicator shows on any page except devices. For
                    ' example, it shows on the stats page but not on the devices page.
                    If Me.SelectedPage IsNot Me.DashboardDevicesViewModel Then
                        LogBackgroundEvent("PatchManagerDashboardViewModel.RefreshAction calling _showLoadAction")
                        _showLoadAction.Invoke()
                    End If
                End If
            End If

            ' Because the reference checks are against SelectedPage and the three children have
            ' different types, at most one of these blocks runs per call. The Catch below covers
            ' only the scheduling done here, not code running inside the started tasks.
            If Not IsNothing(Me.DashboardDevicesViewModel) AndAlso Me.SelectedPage Is Me.DashboardDevicesViewModel Then
                Task.Factory.StartNew(Sub() Me.DashboardDevicesViewModel.RefreshAction(prop, True))
            End If

            If Not IsNothing(Me.DashboardPatchesViewModel) AndAlso Me.SelectedPage Is Me.DashboardPatchesViewModel Then
                Task.Factory.StartNew(Sub() Me.DashboardPatchesViewModel.RefreshAction(prop, True))
            End If

            If Not IsNothing(Me.DashboardStatsViewModel) AndAlso Me.SelectedPage Is Me.DashboardStatsViewModel Then
                LogBackgroundEvent("PatchManagerDashboardViewModel.RefreshAction calling DashboardStatsViewModel.RefreshAction")
                Task.Factory.StartNew(Sub() Me.DashboardStatsViewModel.RefreshAction(prop, True))
            End If
        Catch ex As Exception
            LogExceptionAndShowMessage("Refreshing dashboard", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    ''' <summary>
    ''' Returns to the stats page only when another page is showing and stats are enabled. With no
    ''' argument, the stats page refreshes for the current tree item.
    ''' </summary>
    Public Sub ShowDashboardViewAction(prop As Object)
        If Me.SelectedPage IsNot Me.DashboardStatsViewModel AndAlso IsStatsVisible Then
            Me.SelectedPage = Me.DashboardStatsViewModel
            If IsNothing(prop) Then prop = _currentTreeItem
            Task.Run(Sub() Me.DashboardStatsViewModel.RefreshAction(prop, True))
        End If
    End Sub
    ''' <summary>
    ''' Builds a new devices page on each call instead of reusing the old one. The page is scoped to
    ''' the current tree item and filter, and both criteria are cleared so the grid opens
    ''' unfiltered. Its AfterInitialCreationSetup runs on a separate task while the criteria are set
    ''' here.
    ''' </summary>
    Public Sub ShowDeviceViewAction(prop As Object)
        _showLoadAction.Invoke()

        DashboardDevicesViewModel = New PatchDashboardDevicesViewModel(_unitOfWorkFactory, _currentTreeItem, _currentFilter, ShowLoadAction, HideLoadAction)
        DashboardDevicesViewModel.ShowOverlayAction = _showOverlayAction
        DashboardDevicesViewModel.HideOverlayAction = _hideOverlayAction
        Task.Factory.StartNew(AddressOf DashboardDevicesViewModel.AfterInitialCreationSetup)
        DashboardDevicesViewModel.DevicesFilterCriteria = Nothing
        DashboardDevicesViewModel.PatchesFilterCriteria = Nothing

        SelectedPage = DashboardDevicesViewModel
    End Sub

    ''' <summary>
    ''' When prop is given it must be a PatchListViewItemViewModel, or DirectCast throws
    ''' InvalidCastException. The same item, or Nothing, is handed to the new page's setup task.
    ''' </summary>
    Public Sub ShowPatchViewAction(prop As Object)
        _showLoadAction.Invoke()

        DashboardPatchesViewModel = New PatchDashboardPatchesViewModel(_unitOfWorkFactory, _currentTreeItem, _currentFilter, Me.ShowLoadAction, Me.HideLoadAction)
        DashboardPatchesViewModel.ShowOverlayAction = _showOverlayAction
        DashboardPatchesViewModel.HideOverlayAction = _hideOverlayAction

        Dim patchItemVM As PatchListViewItemViewModel = Nothing
        DashboardPatchesViewModel.PatchesFilterCriteria = Nothing
        DashboardPatchesViewModel.DeploymentsFilterCriteria = Nothing
        If Not IsNothing(prop) Then
            patchItemVM = DirectCast(prop, PatchListViewItemViewModel)
            ' A two-argument BinaryOperator is an equality test, so the grid keeps only rows whose
            ' PatchGUID equals the clicked item's HotfixID.
            DashboardPatchesViewModel.PatchesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("PatchGUID", patchItemVM.HotfixID)
        End If
        Task.Factory.StartNew(Sub() DashboardPatchesViewModel.AfterInitialCreationSetup(patchItemVM))

        SelectedPage = DashboardPatchesViewModel
    End Sub

    ''' <summary>
    ''' Acts only when the node differs by Id or FullName, so reselecting the same node neither
    ''' refreshes nor raises TreeNodeSelectionChanged. _currentTreeItem must already be set before
    ''' the comparison; AfterInitialCreationSetup assigns it before the first call.
    ''' </summary>
    Private Sub TreeSelectionChanged(treeItem As LTTreeViewItem)
        If _currentTreeItem.Id <> treeItem.Id OrElse _currentTreeItem.FullName <> treeItem.FullName Then
            _currentTreeItem = treeItem
            RefreshAction(treeItem)
            RaiseEvent TreeNodeSelectionChanged(treeItem)
        End If
    End Sub

    ''' <summary>
    ''' Debounce: restarting the one-shot timer on each change delays the refresh until one second
    ''' after the last change. For example, changes at 0, 300 and 700 ms give a single refresh at
    ''' about 1700 ms. The filter is stored before the restart, so ApplyFilter reads the newest one.
    ''' </summary>
    Private Sub FilterChanged(currentFilter As PatchUserFilterViewModel)
        _currentFilter = currentFilter
        _filterTimer.Stop()
        _filterTimer.Start()
    End Sub
    ''' <summary>
    ''' Elapsed handler of a System.Timers.Timer with no SynchronizingObject. It is raised on a
    ''' thread-pool thread, so RefreshAction runs off the UI thread here.
    ''' </summary>
    Private Sub ApplyFilter(sender As Object, e As ElapsedEventArgs)
        RefreshAction(_currentFilter)
    End Sub

    ''' <summary>
    ''' Command for the status labels. Its string parameter is matched literally in
    ''' StatusLabelClickAction.
    ''' </summary>
    Private _statusLabelClickCommand As New RelayCommand(AddressOf StatusLabelClickAction)

    Public ReadOnly Property StatusLabelClickCommand As ICommand
        Get
            Return _statusLabelClickCommand
        End Get
    End Property

    ''' <summary>
    ''' Non-string parameters are ignored, and history is pushed first for every string. Any text
    ''' other than "Overall Compliance" builds a fresh devices page and ends on it. A device filter
    ''' is set only for the listed labels, so an unlisted string opens the devices page unfiltered.
    ''' "Overall Compliance" instead opens a patches page sorted by compliance, ascending.
    ''' </summary>
    Private Sub StatusLabelClickAction(prop As Object)
        If TypeOf (prop) Is String Then
            _pushBackHistory.Invoke()
            Dim isComplianceGraphClick As Boolean = prop.ToString() <> "Overall Compliance"
            If isComplianceGraphClick Then
                _showLoadAction.Invoke()
                DashboardDevicesViewModel = New PatchDashboardDevicesViewModel(_unitOfWorkFactory, _currentTreeItem, _currentFilter, Me.ShowLoadAction, Me.HideLoadAction)
                DashboardDevicesViewModel.ShowOverlayAction = _showOverlayAction
                DashboardDevicesViewModel.HideOverlayAction = _hideOverlayAction
                Task.Factory.StartNew(AddressOf DashboardDevicesViewModel.AfterInitialCreationSetup)
                DashboardDevicesViewModel.DevicesFilterCriteria = Nothing
                DashboardDevicesViewModel.PatchesFilterCriteria = Nothing
            End If

            ' Each device case compares a text column with the string "true". For example,
            ' "Pending Reboot" keeps devices whose IsPendingRebootText equals "true".
            Select Case prop.ToString()
                Case "Overall Compliance"
                    _showLoadAction.Invoke()

                    DashboardPatchesViewModel = New PatchDashboardPatchesViewModel(_unitOfWorkFactory, _currentTreeItem, _currentFilter, Me.ShowLoadAction, Me.HideLoadAction)
                    DashboardPatchesViewModel.ShowOverlayAction = _showOverlayAction
                    DashboardPatchesViewModel.HideOverlayAction = _hideOverlayAction
                    Task.Factory.StartNew(AddressOf DashboardPatchesViewModel.AfterInitialCreationSetup)
                    DashboardPatchesViewModel.ComplianceSortOrder = DevExpress.Data.ColumnSortOrder.Ascending
                    _setPatchesSelected.Invoke()
                    SelectedPage = DashboardPatchesViewModel
                Case "Daytime Patching"
                    DashboardDevicesViewModel.DevicesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("IsDayTimePatchingText", "true")
                Case "Jobs Running"
                    DashboardDevicesViewModel.DevicesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("IsPatchJobRunningText", "true")
                Case "No Patch Inventory"
                    DashboardDevicesViewModel.DevicesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("HasNoPatchInventoryText", "true")
                Case "Pending Reboot"
                    DashboardDevicesViewModel.DevicesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("IsPendingRebootText", "true")
                Case "WSUS Enabled"
                    DashboardDevicesViewModel.DevicesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("IsWSUSEnabledText", "true")
                Case "Out of Date WUA"
                    DashboardDevicesViewModel.DevicesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("IsWUAOutOfDateText", "true")
                Case "Missing Baselines"
                    DashboardDevicesViewModel.DevicesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("IsMissingBaselinePatchText", "true")
            End Select
            ' The devices tab callback and the page switch run after the criteria are set, and
            ' only on the devices path.
            If isComplianceGraphClick Then
                _setDevicesSelected.Invoke()
                SelectedPage = DashboardDevicesViewModel
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles a stats pie-chart click. An empty section means a whole stage was clicked: the stage
    ''' is matched against PatchStageTitles positions 0 to 2 and deployments are filtered to Stage
    ''' 0, 1 or 2. A named section filters deployments to that PatchState's description and keeps
    ''' patches whose stat column is above zero, sorted descending. For example, "Failed" gives
    ''' PatchState = GetDescription(PatchStates.Failed) and PatchesStatCurrentFailed &gt; 0.
    ''' Unmatched text leaves both criteria cleared.
    ''' </summary>
    Private Sub DashPiePieceClicked(stage As String, section As String)
        _showLoadAction.Invoke()

        DashboardPatchesViewModel = New PatchDashboardPatchesViewModel(_unitOfWorkFactory, _currentTreeItem, _currentFilter, Me.ShowLoadAction, Me.HideLoadAction)
        DashboardPatchesViewModel.ShowOverlayAction = _showOverlayAction
        DashboardPatchesViewModel.HideOverlayAction = _hideOverlayAction
        Task.Factory.StartNew(AddressOf DashboardPatchesViewModel.AfterInitialCreationSetup)
        DashboardPatchesViewModel.PatchesFilterCriteria = Nothing
        DashboardPatchesViewModel.DeploymentsFilterCriteria = Nothing

        If String.IsNullOrEmpty(section) Then
            Select Case stage
                Case PatchStageTitles(0)
                    DashboardPatchesViewModel.DeploymentsFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("Stage", 0)
                Case PatchStageTitles(1)
                    DashboardPatchesViewModel.DeploymentsFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("Stage", 1)
                Case PatchStageTitles(2)
                    DashboardPatchesViewModel.DeploymentsFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator("Stage", 2)
            End Select
        Else
            Select Case section
                Case "Failed"
                    DashboardPatchesViewModel.DeploymentsFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator(PATCH_STATE_NAME, GetDescription(PatchStates.Failed))
                    DashboardPatchesViewModel.PatchesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator(PATCHES_STAT_FAILED_COLUMN_NAME, 0, BinaryOperatorType.Greater)
                    DashboardPatchesViewModel.FailedPercentSortOrder = DevExpress.Data.ColumnSortOrder.Descending
                Case "Not Attempted"
                    DashboardPatchesViewModel.DeploymentsFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator(PATCH_STATE_NAME, GetDescription(PatchStates.NotAttempted))
                    DashboardPatchesViewModel.PatchesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator(PATCHES_STAT_UNATTEMPTED_COLUMN_NAME, 0, BinaryOperatorType.Greater)
                    DashboardPatchesViewModel.NotAttemptedPercentSortOrder = DevExpress.Data.ColumnSortOrder.Descending
                Case "Installed"
                    DashboardPatchesViewModel.DeploymentsFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator(PATCH_STATE_NAME, GetDescription(PatchStates.Installed))
                    DashboardPatchesViewModel.PatchesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator(PATCHES_STAT_SUCCESS_COLUMN_NAME, 0, BinaryOperatorType.Greater)
                    DashboardPatchesViewModel.SuccessPercentSortOrder = DevExpress.Data.ColumnSortOrder.Descending
            End Select
        End If

        ' History push, tab callback and page switch run last, after the new page is fully
        ' configured.
        _pushBackHistory.Invoke()
        _setPatchesSelected.Invoke()
        SelectedPage = DashboardPatchesViewModel
    End Sub

    Private _patchClickedCommand As New RelayCommand(AddressOf PatchClickedAction)

    Public ReadOnly Property PatchClickedCommand As ICommand
        Get
            Return _patchClickedCommand
        End Get
    End Property

    ''' <summary>
    ''' A PatchListViewItemViewModel goes to ShowPatchViewAction, which builds its own patches page
    ''' filtered to that patch and reassigns DashboardPatchesViewModel. Any other parameter shows an
    ''' "Invalid parameter" dialog between the overlay show and hide calls.
    ''' </summary>
    Private Sub PatchClickedAction(prop As Object)
        If TypeOf (prop) Is PatchListViewItemViewModel Then
            _showLoadAction.Invoke()


            DashboardPatchesViewModel = New PatchDashboardPatchesViewModel(_unitOfWorkFactory, _currentTreeItem, _currentFilter, Me.ShowLoadAction, Me.HideLoadAction)
            DashboardPatchesViewModel.ShowOverlayAction = _showOverlayAction
            DashboardPatchesViewModel.HideOverlayAction = _hideOverlayAction
            Task.Factory.StartNew(AddressOf DashboardPatchesViewModel.AfterInitialCreationSetup)
            DashboardPatchesViewModel.DeploymentsFilterCriteria = Nothing
            DashboardPatchesViewModel.PatchesFilterCriteria = Nothing



            Dim patch As PatchListViewItemViewModel = DirectCast(prop, PatchListViewItemViewModel)
            _pushBackHistory.Invoke()
            _setPatchesSelected.Invoke()
            ShowPatchViewAction(patch)
        Else
            _showOverlayAction.Invoke()
            DialogService.ShowDialog("Invalid parameter: " + prop.ToString, "", IDialogService.DialogButtons.OK, Nothing)
            _hideOverlayAction.Invoke()
        End If
    End Sub

    Private _barGraphClickedCommand As New RelayCommand(AddressOf BarGraphClickedAction)

    Public ReadOnly Property BarGraphClickedCommand As ICommand
        Get
            Return _barGraphClickedCommand
        End Get
    End Property

    ''' <summary>
    ''' A ComplianceSeverities value opens a fresh patches page filtered by severity or CVSS band
    ''' and sorted by compliance, ascending. Severity cases are equality tests on the Severity
    ''' column, and Unspecified compares with an empty string. CVSS bands split at 4.0 and 7.0, so a
    ''' score of 6.5 lands in Medium and exactly 7.0 lands in High. Any other parameter shows the
    ''' invalid-parameter dialog.
    ''' </summary>
    Private Sub BarGraphClickedAction(prop As Object)
        If TypeOf (prop) Is ComplianceSeverities Then
            DashboardPatchesViewModel = New PatchDashboardPatchesViewModel(_unitOfWorkFactory, _currentTreeItem, _currentFilter, Me.ShowLoadAction, Me.HideLoadAction)
            DashboardPatchesViewModel.ShowOverlayAction = _showOverlayAction
            DashboardPatchesViewModel.HideOverlayAction = _hideOverlayAction
            Task.Factory.StartNew(AddressOf DashboardPatchesViewModel.AfterInitialCreationSetup)
            DashboardPatchesViewModel.PatchesFilterCriteria = Nothing
            DashboardPatchesViewModel.DeploymentsFilterCriteria = Nothing
            Select Case CType(prop, ComplianceSeverities)
                Case ComplianceSeverities.Critical
                    DashboardPatchesViewModel.PatchesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator(FILTER_SEVERITY, FILTER_CRITICAL)
                Case ComplianceSeverities.Important
                    DashboardPatchesViewModel.PatchesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator(FILTER_SEVERITY, FILTER_IMPORTANT)
                Case ComplianceSeverities.Moderate
                    DashboardPatchesViewModel.PatchesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator(FILTER_SEVERITY, FILTER_MODERATE)
                Case ComplianceSeverities.Low
                    DashboardPatchesViewModel.PatchesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator(FILTER_SEVERITY, FILTER_LOW)
                Case ComplianceSeverities.Unspecified
                    DashboardPatchesViewModel.PatchesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator(FILTER_SEVERITY, "")
                Case ComplianceSeverities.CVSSHigh
                    DashboardPatchesViewModel.PatchesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator(FILTER_CVSS, 7.0, BinaryOperatorType.GreaterOrEqual)
                Case ComplianceSeverities.CVSSMedium
                    ' Combining two criteria with And builds a group that needs both, giving the
                    ' half-open range from 4.0 up to but not including 7.0.
                    DashboardPatchesViewModel.PatchesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator(FILTER_CVSS, 7.0, BinaryOperatorType.Less) And New DevExpress.Data.Filtering.BinaryOperator(FILTER_CVSS, 4.0, BinaryOperatorType.GreaterOrEqual)
                Case ComplianceSeverities.CVSSLow
                    DashboardPatchesViewModel.PatchesFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator(FILTER_CVSS, 4.0, BinaryOperatorType.Less)
            End Select

            ' Filter by default when transitioning from Patch Manager dashboard
            Dim filteredApprovals As List(Of Integer) = _currentFilter.GetCurrentSelectedFilters().FilteredApprovalStatusOptions

            ' When the filter has no approval statuses selected (Nothing or empty), deployments
            ' default to Approved = 2 and sort by failed percentage, descending. When statuses are
            ' selected, deployments stay unfiltered here.
            If filteredApprovals Is Nothing OrElse Not filteredApprovals.Any Then
                DashboardPatchesViewModel.DeploymentsFilterCriteria = New DevExpress.Data.Filtering.BinaryOperator(POLICY_APPROVAL_COLUMN_NAME, 2)
                DashboardPatchesViewModel.FailedPercentSortOrder = DevExpress.Data.ColumnSortOrder.Descending
            End If

            DashboardPatchesViewModel.ComplianceSortOrder = DevExpress.Data.ColumnSortOrder.Ascending

            _pushBackHistory.Invoke()
            _setPatchesSelected.Invoke()
            SelectedPage = DashboardPatchesViewModel
        Else
            _showOverlayAction.Invoke()
            DialogService.ShowDialog("Invalid parameter: " + prop.ToString, "", IDialogService.DialogButtons.OK, Nothing)
            _hideOverlayAction.Invoke()
        End If
    End Sub

    ''' <summary>
    ''' Creates a new unit of work on every call. The callers here use it for a single query.
    ''' </summary>
    Private Function GetUnitOfWork() As IUnitOfWork
        Return _unitOfWorkFactory.CreateUnitOfWork()
    End Function
    Public Sub PageLevelSwitch()
    End Sub

    ''' <summary>
    ''' Picks the starting tree node: the client whose Name sorts first, wrapped as a tree item with
    ''' Type 3, or a "Global" item when no client is found. Under FeatureBranch, the clients come
    ''' from the cached RSClients DataSet and are sorted in memory. Only an exception falls back to
    ''' the database; an empty cache returns Global without a query. For example, cached clients
    ''' "Beta" and "Alpha" give an item named "Alpha" with Alpha's ClientID.
    ''' </summary>
    Private Function GetLastSelectedTreeItem() As LTTreeViewItem
        Dim item As New LTTreeViewItem
        item.Name = "Global"
        item.FullName = "Global"

        'NOTE: FirstOrDefault is not enough. The OrderBy statement
        'forces SqlServer to load all records before calling FirstOrDefault
        'and it has the effect of slowing the call down by a factor of 4.
        Dim item1 As EvvaLin.Data.Access.Models.Client = Nothing
        If My.Settings.FeatureBranch Then
            LogBackgroundEvent("PatchManagerDashboardViewModel.GetLastSelectedTreeItem getting first client and from cache")
            Dim clientList As New List(Of Client)
            Try
                Dim RSClients As DataSet = objCache.RSClients
                If Not IsDataSetEmpty(RSClients) Then
                    ' Only the first table is read. A row whose ClientId cannot convert to Int32
                    ' throws, which sends the whole lookup to the database fallback.
                    For Each row As DataRow In RSClients.Tables(0).Rows
                        Dim client As New Client
                        client.ClientID = Convert.ToInt32(row.Item("ClientId"))
                        client.Name = row.Item("Name").ToString
                        clientList.Add(client)
                    Next
                End If

                If clientList.Count > 0 Then
                    ' String.CompareTo orders names by the current culture, and the first name
                    ' after sorting becomes the start client.
                    clientList.Sort(Function(x, y) x.Name.CompareTo(y.Name))
                    item1 = clientList.Item(0)
                End If
            Catch ex As Exception
                LogBackgroundEvent("PatchManagerDashboardViewModel.GetLastSelectedTreeItem Error getting first clients from cache - making server call: " & ex.Message)
                item1 = GetUnitOfWork().Clients.GetAll().OrderBy(Function(c) c.Name).FirstOrDefault()
            End Try

        Else
            item1 = GetUnitOfWork().Clients.GetAll().OrderBy(Function(c) c.Name).FirstOrDefault()
        End If

        If Not IsNothing(item1) Then
            item.Id = item1.ClientID
            item.Type = 3
            item.Name = item1.Name
            item.FullName = item1.Name
        End If
        Return item
    End Function

    ''' <summary>
    ''' Detaches the pie-chart handler from the stats page, so that page no longer calls back into
    ''' this view model. Errors are only logged, so the caller's close continues.
    ''' </summary>
    Public Sub OnClose()
        Try
            If Not IsNothing(DashboardStatsViewModel) Then
                RemoveHandler DashboardStatsViewModel.PiePieceClicked, AddressOf DashPiePieceClicked
            End If
        Catch ex As Exception
            LogBackgroundEvent($"Error in PatchManagerDashboardViewModel.OnClose: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' One-time initialization that the owner calls after construction. As an Async Sub it cannot
    ''' be awaited, so the caller carries on while the stats data loads. The order matters: the
    ''' timer must exist before any FilterChanged, filters must load before
    ''' PatchFilterVM.SelectedFilter is read, and _currentTreeItem must be set before
    ''' TreeSelectionChanged runs and the first page is built.
    ''' </summary>
    Public Async Sub AfterInitialCreationSetup()
        If _initialSetupNeeded Then
            LogBackgroundEvent("AfterInitialCreationSetup Started")
            Try
                _filterTimer = New Timers.Timer
                _filterTimer.AutoReset = False
                _filterTimer.Interval = 1000
                AddHandler _filterTimer.Elapsed, AddressOf ApplyFilter
                LoadFilters()
                _currentTreeItem = GetLastSelectedTreeItem()
                ' The item just stored is passed in, so its Id and FullName match. This call
                ' therefore starts no refresh and raises no event; the first page's data comes
                ' from the stats or devices setup below.
                TreeSelectionChanged(_currentTreeItem)
                ' Removing before adding leaves exactly one DoWork handler and one
                ' RunWorkerCompleted handler, even when setup runs again after a failure.
                RemoveHandler _loadTreeViewsWork.DoWork, AddressOf TreeViewsWork
                RemoveHandler _loadTreeViewsWork.RunWorkerCompleted, AddressOf WorkDone
                AddHandler _loadTreeViewsWork.DoWork, AddressOf TreeViewsWork
                AddHandler _loadTreeViewsWork.RunWorkerCompleted, AddressOf WorkDone
                ' IsBusy is checked because RunWorkerAsync throws InvalidOperationException while
                ' a run is in progress, such as one started from RefreshAction.
                If Not _loadTreeViewsWork.IsBusy Then _loadTreeViewsWork.RunWorkerAsync()
                ' Read after LoadFilters so the filter panel exists. This is the filter the first
                ' page is built with.
                _currentFilter = PatchFilterVM.SelectedFilter


                ' With FeatureBranch, the stats page built in the constructor is reused: it gets
                ' the real tree item and filter before its data load is awaited. Without
                ' FeatureBranch, a new stats page is created here with both values and its
                ' pie-chart handler attached.
                If IsStatsVisible Then
                    If My.Settings.FeatureBranch Then
                        DashboardStatsViewModel.CurrentTreeItem = _currentTreeItem
                        DashboardStatsViewModel.CurrentPatchFilter = _currentFilter
                        SelectedPage = DashboardStatsViewModel
                        LogBackgroundEvent("PashManagerDashboardViewModel.AfterInitialCreationSetup Setting Selected Page to DashboardStatsViewModel Created in Constructor")
                        DashboardStatsViewModel.SetLoadingVariables()
                        ' An exception from this load still reaches the Catch below, because it
                        ' surfaces inside this same async method.
                        Await DashboardStatsViewModel.UpdateViewModelDataAsync()
                    Else
                        DashboardStatsViewModel = New PatchDashboardStatsViewModel(_unitOfWorkFactory, _currentTreeItem, _currentFilter, _showOverlayAction, _hideOverlayAction, Me.ShowLoadAction, _hideLoadAction)
                        AddHandler DashboardStatsViewModel.PiePieceClicked, AddressOf DashPiePieceClicked
                        SelectedPage = DashboardStatsViewModel
                        LogBackgroundEvent("PashManagerDashboardViewModel.AfterInitialCreationSetup Setting Selected Page to new DashboardStatsViewModel")
                    End If
                Else
                    ' Stats hidden: the dashboard opens on an unfiltered devices page instead.
                    DashboardDevicesViewModel = New PatchDashboardDevicesViewModel(_unitOfWorkFactory, _currentTreeItem, _currentFilter, Me.ShowLoadAction, Me.HideLoadAction)
                    DashboardDevicesViewModel.ShowOverlayAction = _showOverlayAction
                    DashboardDevicesViewModel.HideOverlayAction = _hideOverlayAction
                    Task.Factory.StartNew(AddressOf DashboardDevicesViewModel.AfterInitialCreationSetup)
                    DashboardDevicesViewModel.DevicesFilterCriteria = Nothing
                    DashboardDevicesViewModel.PatchesFilterCriteria = Nothing

                    SelectedPage = DashboardDevicesViewModel
                End If


                ' Set only after every step has succeeded. An exception skips this line, so the
                ' next call runs the whole setup again.
                _initialSetupNeeded = False
                LogBackgroundEvent("AfterInitialCreationSetup Completed")
            Catch ex As Exception
                LogExceptionAndShowMessage("Patch Manager Dashboard Initialization", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' VB gives each auto-property a hidden backing field named with a leading underscore, such as
    ''' _showOverlayAction or _hideLoadAction. VB matches these names without regard to case, and
    ''' the methods above invoke these fields directly.
    ''' </summary>
    Public Property ShowOverlayAction As Action

    Public Property HideOverlayAction As Action

    Public Property ShowLoadAction As Action

    Public Property HideLoadAction As Action

    ''' <summary>
    ''' Navigation callbacks supplied by the owner. They are invoked through their backing fields on
    ''' chart, label and patch clicks, so they must be assigned before those commands fire.
    ''' </summary>
    Public Property PushBackHistory As Action
    Public Property SetPatchesSelected As Action
    Public Property SetDevicesSelected As Action

    ''' <summary>
    ''' Raised only when TreeSelectionChanged accepts a different node, after RefreshAction has been
    ''' called for it.
    ''' </summary>
    Public Event TreeNodeSelectionChanged(treeItem As LTTreeViewItem)

    ''' <summary>
    ''' The devices and patches pages are replaced by new instances on each navigation. The stats
    ''' page is created either in the constructor or during setup.
    ''' </summary>
    Private _dashboardStatsViewModel As PatchDashboardStatsViewModel
    Public Property DashboardStatsViewModel As PatchDashboardStatsViewModel
        Get
            Return _dashboardStatsViewModel
        End Get
        Set(value As PatchDashboardStatsViewModel)
            SetProperty(_dashboardStatsViewModel, value, NameOf(DashboardStatsViewModel))
        End Set
    End Property

    Private _dashboardPatchesViewModel As PatchDashboardPatchesViewModel
    Public Property DashboardPatchesViewModel As PatchDashboardPatchesViewModel
        Get
            Return _dashboardPatchesViewModel
        End Get
        Set(value As PatchDashboardPatchesViewModel)
            SetProperty(_dashboardPatchesViewModel, value, NameOf(DashboardPatchesViewModel))
        End Set
    End Property

    Private _dashboardDevicesViewModel As PatchDashboardDevicesViewModel
    Public Property DashboardDevicesViewModel As PatchDashboardDevicesViewModel
        Get
            Return _dashboardDevicesViewModel
        End Get
        Set(value As PatchDashboardDevicesViewModel)
            SetProperty(_dashboardDevicesViewModel, value, NameOf(DashboardDevicesViewModel))
        End Set
    End Property
End Class
End Namespace
