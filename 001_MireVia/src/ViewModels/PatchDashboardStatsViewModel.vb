' Holds the bindable state of a patch dashboard: pie charts and deployment statistics for the
' test, pilot and production groups, severity and CVSS bar graphs, status tiles, a compliance
' percentage, and a paged, searchable, sortable patch compliance list. Each public property stores
' its value through the base class's SetProperty. The per-area loading counters feed one
' aggregate, IsAnythingAsyncLoading, which is recomputed whenever a loading flag or
' InternalSyncProcessingCount is assigned. Changing SearchText or PatchesPerPage starts a reload
' of the compliance list. That reload goes through LoadPatchComplianceListAsync when
' My.Settings.FeatureBranch is on, and through the _loadPatchComplianceListWork background worker
' otherwise.
Imports System.ComponentModel
Imports System.Threading
Imports System.Data.SqlClient
Imports IxbeDor
Imports System.Windows
Imports System.Windows.Input

Namespace ViewModels
    Partial Public Class PatchDashboardStatsViewModel
        Inherits IxbeDor.ViewModelBase

#Region " Private Variables "


        ''' <summary>
        ''' Timing text fields, one per load area: status items, deployment statistics, the
        ''' compliance list, severity bar graphs, CVSS bar graphs and the patch page count.
        ''' </summary>
        Private WithEvents _loadStatusItemsWorkTime As String

        Private WithEvents _loadDeploymentStatsWorkTime As String

        Private WithEvents _loadPatchComplianceListWorkTime As String

        Private WithEvents _loadBarGraphsWorkTime As String


        Private WithEvents _loadCvssBarGraphsWorkTime As String

        Private WithEvents _loadPatchPageCountWorkTime As String



        ''' <summary>
        ''' Format strings kept apart for compliance figures and deployment figures, so each kind of
        ''' number can be shown with its own decimal precision.
        ''' </summary>
        Private Property _complianceDecimalFormatString As String
        Private Property _deploymentDecimalFormatString As String

#End Region

#Region " Public Properties "

        ''' <summary>
        ''' Delegates that the class calls instead of touching the view. In the shown setters, only
        ''' _showLoadAction is invoked, immediately before the background compliance reload starts.
        ''' It must therefore be assigned before SearchText or PatchesPerPage is set with
        ''' FeatureBranch off, because Invoke on Nothing throws.
        ''' </summary>
        Private _showOverlayAction As Action
        Private _hideOverlayAction As Action

        Private _showLoadAction As Action
        Private _hideLoadAction As Action

        ''' <summary>
        ''' A Boolean the view can bind to for showing or hiding the load timings.
        ''' </summary>
        Private _showTimerResults As Boolean
        Public Property ShowTimerResults As Boolean
            Get
                Return _showTimerResults
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_showTimerResults, value, Function() Me.ShowTimerResults)
            End Set
        End Property

        ''' <summary>
        ''' The tree node currently selected in the dashboard's tree view, kept here so loads can
        ''' scope their work to it.
        ''' </summary>
        Private _currentTreeItem As LTTreeViewItem
        Public Property CurrentTreeItem As LTTreeViewItem
            Get
                Return _currentTreeItem
            End Get
            Set(ByVal value As LTTreeViewItem)
                SetProperty(_currentTreeItem, value, Function() Me.CurrentTreeItem)
            End Set
        End Property

        ''' <summary>
        ''' The user's patch filter currently applied to the dashboard.
        ''' </summary>
        Private _currentPatchFilter As PatchUserFilterViewModel
        Public Property CurrentPatchFilter As PatchUserFilterViewModel
            Get
                Return _currentPatchFilter
            End Get
            Set(ByVal value As PatchUserFilterViewModel)
                SetProperty(_currentPatchFilter, value, Function() Me.CurrentPatchFilter)
            End Set
        End Property


        ''' <summary>
        ''' One pie chart per deployment group. Test, pilot and production each get their own
        ''' instance, so the three charts can be bound and refreshed independently.
        ''' </summary>
        Private _testGroupPieChartViewModel As PieChartViewModel
        Public Property TestGroupPieChartViewModel As PieChartViewModel
            Get
                Return _testGroupPieChartViewModel
            End Get
            Set(ByVal value As PieChartViewModel)
                SetProperty(_testGroupPieChartViewModel, value, Function() Me.TestGroupPieChartViewModel)
            End Set
        End Property

        Private _pilotGroupPieChartViewModel As PieChartViewModel
        Public Property PilotGroupPieChartViewModel As PieChartViewModel
            Get
                Return _pilotGroupPieChartViewModel
            End Get
            Set(ByVal value As PieChartViewModel)
                SetProperty(_pilotGroupPieChartViewModel, value, Function() Me.PilotGroupPieChartViewModel)
            End Set
        End Property

        Private _productionGroupPieChartViewModel As PieChartViewModel
        Public Property ProductionGroupPieChartViewModel As PieChartViewModel
            Get
                Return _productionGroupPieChartViewModel
            End Get
            Set(ByVal value As PieChartViewModel)
                SetProperty(_productionGroupPieChartViewModel, value, Function() Me.ProductionGroupPieChartViewModel)
            End Set
        End Property

        ''' <summary>
        ''' Per-group deployment statistics, arranged in the same test, pilot and production order
        ''' as the pie charts above.
        ''' </summary>
        Private _testDeploymentStatViewModel As PatchDeploymentStatsViewModel
        Public Property TestDeploymentStatViewModel As PatchDeploymentStatsViewModel
            Get
                Return _testDeploymentStatViewModel
            End Get
            Set(ByVal value As PatchDeploymentStatsViewModel)
                SetProperty(_testDeploymentStatViewModel, value, Function() Me.TestDeploymentStatViewModel)
            End Set
        End Property

        Private _pilotDeploymentStatViewModel As PatchDeploymentStatsViewModel
        Public Property PilotDeploymentStatViewModel As PatchDeploymentStatsViewModel
            Get
                Return _pilotDeploymentStatViewModel
            End Get
            Set(ByVal value As PatchDeploymentStatsViewModel)
                SetProperty(_pilotDeploymentStatViewModel, value, Function() Me.PilotDeploymentStatViewModel)
            End Set
        End Property

        Private _productionDeploymentStatViewModel As PatchDeploymentStatsViewModel
        Public Property ProductionDeploymentStatViewModel As PatchDeploymentStatsViewModel
            Get
                Return _productionDeploymentStatViewModel
            End Get
            Set(ByVal value As PatchDeploymentStatsViewModel)
                SetProperty(_productionDeploymentStatViewModel, value, Function() Me.ProductionDeploymentStatViewModel)
            End Set
        End Property

        ''' <summary>
        ''' A private text field kept alongside the compliance-related state. No property exposes
        ''' it.
        ''' </summary>
        Private _complianceWhereClause As String

        ''' <summary>
        ''' Severity bar graphs, one per severity level: critical, important, moderate, low and
        ''' unspecified. Every bar is its own view model, so replacing one bar raises a change for
        ''' that property only.
        ''' </summary>
        Private _criticalSeverityBarViewModel As PatchGraphBarViewModel
        Public Property CriticalSeverityBarViewModel As PatchGraphBarViewModel
            Get
                Return _criticalSeverityBarViewModel
            End Get
            Set(ByVal value As PatchGraphBarViewModel)
                SetProperty(_criticalSeverityBarViewModel, value, Function() Me.CriticalSeverityBarViewModel)
            End Set
        End Property

        Private _importantSeverityBarViewModel As PatchGraphBarViewModel
        Public Property ImportantSeverityBarViewModel As PatchGraphBarViewModel
            Get
                Return _importantSeverityBarViewModel
            End Get
            Set(ByVal value As PatchGraphBarViewModel)
                SetProperty(_importantSeverityBarViewModel, value, Function() Me.ImportantSeverityBarViewModel)
            End Set
        End Property

        Private _moderateSeverityBarViewModel As PatchGraphBarViewModel
        Public Property ModerateSeverityBarViewModel As PatchGraphBarViewModel
            Get
                Return _moderateSeverityBarViewModel
            End Get
            Set(ByVal value As PatchGraphBarViewModel)
                SetProperty(_moderateSeverityBarViewModel, value, Function() Me.ModerateSeverityBarViewModel)
            End Set
        End Property

        Private _lowSeverityBarViewModel As PatchGraphBarViewModel
        Public Property LowSeverityBarViewModel As PatchGraphBarViewModel
            Get
                Return _lowSeverityBarViewModel
            End Get
            Set(ByVal value As PatchGraphBarViewModel)
                SetProperty(_lowSeverityBarViewModel, value, Function() Me.LowSeverityBarViewModel)
            End Set
        End Property

        Private _unspecifiedSeverityBarViewModel As PatchGraphBarViewModel
        Public Property UnspecifiedSeverityBarViewModel As PatchGraphBarViewModel
            Get
                Return _unspecifiedSeverityBarViewModel
            End Get
            Set(ByVal value As PatchGraphBarViewModel)
                SetProperty(_unspecifiedSeverityBarViewModel, value, Function() Me.UnspecifiedSeverityBarViewModel)
            End Set
        End Property

        ''' <summary>
        ''' CVSS bar graphs split into three bands: high, medium and low.
        ''' </summary>
        Private _highCVSSBarViewModel As PatchGraphBarViewModel
        Public Property HighCVSSBarViewModel As PatchGraphBarViewModel
            Get
                Return _highCVSSBarViewModel
            End Get
            Set(ByVal value As PatchGraphBarViewModel)
                SetProperty(_highCVSSBarViewModel, value, Function() Me.HighCVSSBarViewModel)
            End Set
        End Property

        Private _mediumCVSSBarViewModel As PatchGraphBarViewModel
        Public Property MediumCVSSBarViewModel As PatchGraphBarViewModel
            Get
                Return _mediumCVSSBarViewModel
            End Get
            Set(ByVal value As PatchGraphBarViewModel)
                SetProperty(_mediumCVSSBarViewModel, value, Function() Me.MediumCVSSBarViewModel)
            End Set
        End Property

        Private _lowCVSSBarViewModel As PatchGraphBarViewModel
        Public Property LowCVSSBarViewModel As PatchGraphBarViewModel
            Get
                Return _lowCVSSBarViewModel
            End Get
            Set(ByVal value As PatchGraphBarViewModel)
                SetProperty(_lowCVSSBarViewModel, value, Function() Me.LowCVSSBarViewModel)
            End Set
        End Property

        ''' <summary>
        ''' Loading flag for the CVSS bar graphs. Like the other loading flags, setting it also
        ''' recomputes IsAnythingAsyncLoading.
        ''' </summary>
        Private _isCVSSGridLoading As Boolean
        Public Property IsCVSSGridLoading As Boolean
            Get
                Return _isCVSSGridLoading
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_isCVSSGridLoading, value, Function() Me.IsCVSSGridLoading)
                ' The recompute reads the integer counters, not this Boolean.
                ' IsAnythingAsyncLoading therefore changes only if the matching counter was
                ' updated before this flag is set.
                UpdateIsAnythingAsyncLoadingProperty()
            End Set
        End Property

        ''' <summary>
        ''' Loading flag for the severity bar graphs. It follows the same pattern: store the value,
        ''' then recompute the aggregate from the counters.
        ''' </summary>
        Private _isSeverityGridLoading As Boolean
        Public Property IsSeverityGridLoading As Boolean
            Get
                Return _isSeverityGridLoading
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_isSeverityGridLoading, value, Function() Me.IsSeverityGridLoading)
                UpdateIsAnythingAsyncLoadingProperty()
            End Set
        End Property

        ''' <summary>
        ''' Loading flag for the status tiles.
        ''' </summary>
        Private _areStatusItemsLoading As Boolean
        Public Property AreStatusItemsLoading As Boolean
            Get
                Return _areStatusItemsLoading
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_areStatusItemsLoading, value, Function() Me.AreStatusItemsLoading)
                UpdateIsAnythingAsyncLoadingProperty()
            End Set
        End Property

        ''' <summary>
        ''' Loading flag for the per-group deployment statistics.
        ''' </summary>
        Private _areDeploymentStatsLoading As Boolean
        Public Property AreDeploymentStatsLoading As Boolean
            Get
                Return _areDeploymentStatsLoading
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_areDeploymentStatsLoading, value, Function() Me.AreDeploymentStatsLoading)
                UpdateIsAnythingAsyncLoadingProperty()
            End Set
        End Property

        ''' <summary>
        ''' Loading flag for the patch compliance list.
        ''' </summary>
        Private _isPatchPatchListLoading As Boolean
        Public Property IsPatchPatchListLoading As Boolean
            Get
                Return _isPatchPatchListLoading
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_isPatchPatchListLoading, value, Function() Me.IsPatchPatchListLoading)
                UpdateIsAnythingAsyncLoadingProperty()
            End Set
        End Property

        ''' <summary>
        ''' Counters, one per load area, that count how many loads of each kind are in flight. A
        ''' counter rather than a Boolean lets overlapping loads of the same area keep the area
        ''' marked busy until the last one finishes.
        ''' </summary>
        Private _asyncStatusItemsLoadingCount As Integer
        Private _asyncDeploymentStatsLoadingCount As Integer
        Private _asyncSeverityGridLoadingCount As Integer
        Private _asyncCvssGridLoadingCount As Integer
        Private _asyncPatchComplianceCount As Integer
        Private _asyncPatchLoadingCount As Integer
        ''' <summary>
        ''' The backing field for InternalSyncProcessingCount. It is included in the aggregate like
        ''' the other counters.
        ''' </summary>
        Private _internalAsyncProcessingCount As Integer

        ''' <summary>
        ''' A single busy indicator for the whole dashboard. It is set only by
        ''' UpdateIsAnythingAsyncLoadingProperty.
        ''' </summary>
        Private _isAnythingAsyncLoading As Boolean
        Public Property IsAnythingAsyncLoading As Boolean
            Get
                Return _isAnythingAsyncLoading
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_isAnythingAsyncLoading, value, Function() Me.IsAnythingAsyncLoading)
            End Set
        End Property

        ''' <summary>
        ''' Computes the aggregate as a logical OR over all seven counters. For example, with every
        ''' counter at 0 except _asyncCvssGridLoadingCount at 1, the result is True. Once that
        ''' counter drops back to 0, the next call yields False. A negative counter counts as idle,
        ''' because only values above 0 make the result True.
        ''' </summary>
        Private Sub UpdateIsAnythingAsyncLoadingProperty()
            IsAnythingAsyncLoading = _asyncStatusItemsLoadingCount > 0 _
                    OrElse _asyncDeploymentStatsLoadingCount > 0 _
                    OrElse _asyncSeverityGridLoadingCount > 0 _
                    OrElse _asyncCvssGridLoadingCount > 0 _
                    OrElse _asyncPatchComplianceCount > 0 _
                    OrElse _asyncPatchLoadingCount > 0 _
                    OrElse _internalAsyncProcessingCount > 0
        End Sub

        ''' <summary>
        ''' Exposes _internalAsyncProcessingCount for callers that need to mark extra work as busy.
        ''' The caller increments the count before the work starts and decrements it afterwards.
        ''' </summary>
        Public Property InternalSyncProcessingCount As Integer
            Get
                Return _internalAsyncProcessingCount
            End Get
            Set(ByVal value As Integer)
                ' Assigns the field directly rather than through SetProperty. The follow-up call
                ' is what updates the visible busy state.
                _internalAsyncProcessingCount = value
                ' The aggregate is recomputed on every assignment, including assigning the same
                ' value again.
                UpdateIsAnythingAsyncLoadingProperty()
            End Set
        End Property

        ''' <summary>
        ''' The compliance percentage, held as already formatted text rather than a number.
        ''' </summary>
        Private _compliancePercent As String
        Public Property CompliancePercent As String
            Get
                Return _compliancePercent
            End Get
            Set(ByVal value As String)
                SetProperty(_compliancePercent, value, Function() Me.CompliancePercent)
            End Set
        End Property

        ''' <summary>
        ''' Status tiles, one view model each: daytime patching, running jobs, missing patch
        ''' inventory, pending reboot, WSUS enabled, out-of-date WUA and missing baselines.
        ''' </summary>
        Private _daytimePatchingVM As PatchStatusItemViewModel
        Public Property DaytimePatchingVM As PatchStatusItemViewModel
            Get
                Return _daytimePatchingVM
            End Get
            Set(ByVal value As PatchStatusItemViewModel)
                SetProperty(_daytimePatchingVM, value, Function() Me.DaytimePatchingVM)
            End Set
        End Property

        Private _jobsRunningVM As PatchStatusItemViewModel
        Public Property JobsRunningVM As PatchStatusItemViewModel
            Get
                Return _jobsRunningVM
            End Get
            Set(ByVal value As PatchStatusItemViewModel)
                SetProperty(_jobsRunningVM, value, Function() Me.JobsRunningVM)
            End Set
        End Property

        Private _noPatchInventoryVM As PatchStatusItemViewModel
        Public Property NoPatchInventoryVM As PatchStatusItemViewModel
            Get
                Return _noPatchInventoryVM
            End Get
            Set(ByVal value As PatchStatusItemViewModel)
                SetProperty(_noPatchInventoryVM, value, Function() Me.NoPatchInventoryVM)
            End Set
        End Property

        Private _pendingRebootVM As PatchStatusItemViewModel
        Public Property PendingRebootVM As PatchStatusItemViewModel
            Get
                Return _pendingRebootVM
            End Get
            Set(ByVal value As PatchStatusItemViewModel)
                SetProperty(_pendingRebootVM, value, Function() Me.PendingRebootVM)
            End Set
        End Property

        Private _wsusEnabledVM As PatchStatusItemViewModel
        Public Property WSUSEnabledVM As PatchStatusItemViewModel
            Get
                Return _wsusEnabledVM
            End Get
            Set(ByVal value As PatchStatusItemViewModel)
                SetProperty(_wsusEnabledVM, value, Function() Me.WSUSEnabledVM)
            End Set
        End Property

        Private _outOfDateWUAVM As PatchStatusItemViewModel
        Public Property OutOfDateWUAVM As PatchStatusItemViewModel
            Get
                Return _outOfDateWUAVM
            End Get
            Set(ByVal value As PatchStatusItemViewModel)
                SetProperty(_outOfDateWUAVM, value, Function() Me.OutOfDateWUAVM)
            End Set
        End Property

        Private _missingBaselinesVM As PatchStatusItemViewModel
        Public Property MissingBaselinesVM As PatchStatusItemViewModel
            Get
                Return _missingBaselinesVM
            End Get
            Set(ByVal value As PatchStatusItemViewModel)
                SetProperty(_missingBaselinesVM, value, Function() Me.MissingBaselinesVM)
            End Set
        End Property

        ''' <summary>
        ''' The current page of the patch compliance list. Because this is a plain List, adding or
        ''' removing items in place does not go through this setter. Only assigning a new list
        ''' reaches SetProperty.
        ''' </summary>
        Private _currentPatchesComplianceList As List(Of PatchListViewItemViewModel)
        Public Property CurrentPatchesComplianceList As List(Of PatchListViewItemViewModel)
            Get
                Return _currentPatchesComplianceList
            End Get
            Set(ByVal value As List(Of PatchListViewItemViewModel))
                SetProperty(_currentPatchesComplianceList, value, Function() Me.CurrentPatchesComplianceList)
            End Set
        End Property

        ''' <summary>
        ''' Controls whether the sort choices are shown.
        ''' </summary>
        Private _patchSortOptionsVisible As Boolean
        Public Property PatchSortOptionsVisible As Boolean
            Get
                Return _patchSortOptionsVisible
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_patchSortOptionsVisible, value, Function() Me.PatchSortOptionsVisible)
            End Set
        End Property

        ''' <summary>
        ''' Setting this to True also sets PatchSortByText to "Compliance". Setting it to False
        ''' leaves the text unchanged.
        ''' </summary>
        Private _patchSortComplianceChecked As Boolean
        Public Property PatchSortComplianceChecked As Boolean
            Get
                Return _patchSortComplianceChecked
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_patchSortComplianceChecked, value, Function() Me.PatchSortComplianceChecked)
                ' Only a True value writes the label. This means unchecking one option never
                ' clears the text. For example, after PatchSortNameChecked = True, assigning
                ' PatchSortComplianceChecked = False keeps "Name".
                If value Then PatchSortByText = "Compliance"
            End Set
        End Property

        ''' <summary>
        ''' The name sort option. It mirrors the compliance option and writes "Name" only when
        ''' checked.
        ''' </summary>
        Private _patchSortNameChecked As Boolean
        Public Property PatchSortNameChecked As Boolean
            Get
                Return _patchSortNameChecked
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_patchSortNameChecked, value, Function() Me.PatchSortNameChecked)
                If value Then PatchSortByText = "Name"
            End Set
        End Property

        ''' <summary>
        ''' The label for the active sort option. It is written by the two checked setters whenever
        ''' one of them is set to True.
        ''' </summary>
        Private _patchSortByText As String
        Public Property PatchSortByText As String
            Get
                Return _patchSortByText
            End Get
            Set(ByVal value As String)
                SetProperty(_patchSortByText, value, Function() Me.PatchSortByText)
            End Set
        End Property

        ''' <summary>
        ''' Visibility of the placeholder label over the search box. SearchText keeps it in step:
        ''' visible when the search text is empty or Nothing, collapsed otherwise.
        ''' </summary>
        Private _searchLabelVisibility As Visibility
        Public Property SearchLabelVisibility As Visibility
            Get
                Return _searchLabelVisibility
            End Get
            Set(ByVal value As Visibility)
                SetProperty(_searchLabelVisibility, value, Function() Me.SearchLabelVisibility)
            End Set
        End Property

        ''' <summary>
        ''' The search text for the compliance list. Each assignment stores the value, updates the
        ''' placeholder label, and then may start a reload from page 1.
        ''' </summary>
        Private _searchText As String
        Public Property SearchText As String
            Get
                Return _searchText
            End Get
            Set(ByVal value As String)
                ' The new text is stored before the reload is triggered, so whatever load runs
                ' next reads the updated SearchText.
                SetProperty(_searchText, value, Function() Me.SearchText)
                ' String.IsNullOrEmpty treats Nothing and "" alike. Clearing the box therefore
                ' shows the placeholder in both cases.
                If String.IsNullOrEmpty(value) Then
                    Me.SearchLabelVisibility = Visibility.Visible
                Else
                    Me.SearchLabelVisibility = Visibility.Collapsed
                End If
                ' When FeatureBranch is on, every change resets the list to page 1 and calls
                ' LoadPatchComplianceListAsync, with no check for a load already in progress.
                If My.Settings.FeatureBranch Then
                    Me.PatchPageNumber = 1
                    Me.LoadPatchComplianceListAsync()
                Else
                    ' When FeatureBranch is off and the worker is already busy, nothing else
                    ' happens. The new search text stays stored, but the page number is not reset
                    ' and no new run starts.
                    If Not _loadPatchComplianceListWork.IsBusy Then
                        ' The page number is reset before RunWorkerAsync, so a new search starts
                        ' from the first page. For example, being on page 4 and typing a new term
                        ' loads page 1.
                        Me.PatchPageNumber = 1
                        ' Assigned to 2 before each worker start, on the same path as the search
                        ' and page-size changes.
                        _workNeededToBeDone = 2
                        ' Shows the loading indicator before the worker starts, so it is visible
                        ' while the list loads.
                        _showLoadAction.Invoke()
                        _loadPatchComplianceListWork.RunWorkerAsync()
                    End If
                End If
            End Set
        End Property

        ''' <summary>
        ''' The number of patches per page in the compliance list. Changing it triggers the same
        ''' reload paths as SearchText.
        ''' </summary>
        Private _patchesPerPage As Integer
        Public Property PatchesPerPage As Integer
            Get
                Return _patchesPerPage
            End Get
            Set(ByVal value As Integer)
                ' Unlike SearchText, this setter does not reset PatchPageNumber. The reload uses
                ' the current page number with the new page size.
                SetProperty(_patchesPerPage, value, Function() Me.PatchesPerPage)
                ' This is the same branch as in SearchText: the FeatureBranch path always calls
                ' LoadPatchComplianceListAsync, and the worker path starts only when the worker is
                ' idle.
                If My.Settings.FeatureBranch Then
                    Me.LoadPatchComplianceListAsync()
                Else
                    ' If the worker is busy, the new page size is stored but no reload starts from
                    ' this assignment.
                    If Not _loadPatchComplianceListWork.IsBusy Then
                        _workNeededToBeDone = 2
                        _showLoadAction.Invoke()
                        _loadPatchComplianceListWork.RunWorkerAsync()
                    End If
                End If

            End Set
        End Property

        ''' <summary>
        ''' The total number of pages in the compliance list.
        ''' </summary>
        Private _patchPageCount As Integer
        Public Property PatchPageCount As Integer
            Get
                Return _patchPageCount
            End Get
            Set(ByVal value As Integer)
                SetProperty(_patchPageCount, value, Function() Me.PatchPageCount)
            End Set
        End Property

        ''' <summary>
        ''' The current page of the compliance list, starting at 1. Both reload paths in SearchText
        ''' assign 1 here before loading.
        ''' </summary>
        Private _patchPageNumber As Integer
        Public Property PatchPageNumber As Integer
            Get
                Return _patchPageNumber
            End Get
            Set(ByVal value As Integer)
                SetProperty(_patchPageNumber, value, Function() Me.PatchPageNumber)
            End Set
        End Property

        ''' <summary>
        ''' Visibility of the button that shows the search box. It pairs with
        ''' HideSearchButtonVisibility for toggling between the two buttons.
        ''' </summary>
        Public Property ShowSearchButtonVisibility As Visibility
            Get
                Return _showSearchButtonVisibility
            End Get
            Set(ByVal value As Visibility)
                SetProperty(_showSearchButtonVisibility, value, Function() Me.ShowSearchButtonVisibility)
            End Set
        End Property

        ''' <summary>
        ''' Visibility of the button that hides the search box, the counterpart of
        ''' ShowSearchButtonVisibility.
        ''' </summary>
        Public Property HideSearchButtonVisibility As Visibility
            Get
                Return _hideSearchButtonVisibility
            End Get
            Set(ByVal value As Visibility)
                SetProperty(_hideSearchButtonVisibility, value, Function() Me.HideSearchButtonVisibility)
            End Set
        End Property

#End Region

        ''' <summary>
        ''' A private event, so only code inside this class can raise or handle it.
        ''' </summary>
        Private Event WorkComplete As WorkCompleteEventHandler

#Region " Commands "

        ''' <summary>
        ''' Raised for clicks on a pie slice. It is public so the hosting view or parent view model
        ''' can react.
        ''' </summary>
        Public Event PiePieceClicked As PiePieceClickedEventHandler

#End Region

    End Class

End Namespace
