' Builds a patch dashboard view model that stores overlay and loading callbacks, the tree item,
' the filter and the data-access factory, then either fills the view with empty data or starts
' background loads. The loads cover status items, deployment stats, severity and CVSS bar graphs,
' and the patch compliance list. Each load runs on its own BackgroundWorker, paired with an
' AutoResetEvent that is used to wait out a run still in progress. Commands are bound to action
' methods through field initializers. Construction time is logged, and exceptions are passed to
' the error reporter.
Imports System.ComponentModel
Imports System.Threading
Imports System.Windows
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor
Imports IxbeDor.Services

Namespace ViewModels
    Partial Public Class PatchDashboardStatsViewModel
        Inherits ViewModelBase

#Region "Fields/Properties"

        'Show Patches Actions

        Private _handleLoadAction As Boolean = True

        ''' <summary>
        ''' True only while the parameterized constructor body runs. It is reset after the Try
        ''' block, so it is also cleared when construction throws and the exception is handled.
        ''' </summary>
        Private Property _loading As Boolean

        ''' <summary>
        ''' Each background load has a worker and an auto-reset event created with the field. The
        ''' event starts unsignaled, so a WaitOne before any Set blocks.
        ''' </summary>
        Private Property _loadStatusItemsWork As New BackgroundWorker
        Private Property _loadStatusItemsWorkCompleted As New AutoResetEvent(False)

        Private Property _loadDeploymentStatsWork As New BackgroundWorker
        Private Property _loadDeploymentStatsWorkCompleted As New AutoResetEvent(False)

        Private Property _loadPatchComplianceListWork As New BackgroundWorker
        Private Property _loadPatchComplianceListWorkCompleted As New AutoResetEvent(False)

        Private Property _loadSeverityBarGraphsWork As New BackgroundWorker
        Private Property _loadSeverityBarGraphsWorkCompleted As New AutoResetEvent(False)

        Private Property _loadCvssBarGraphsWork As New BackgroundWorker
        Private Property _loadCvssBarGraphsWorkCompleted As New AutoResetEvent(False)

        Private Property _loadPatchPageCountWork As New BackgroundWorker
        Private Property _loadPatchPageCountWorkCompleted As New AutoResetEvent(False)

        ''' <summary>
        ''' Supplied only by the parameterized constructor; the parameterless one leaves it Nothing.
        ''' </summary>
        Private Property _unitOfWorkFactory As IUnitOfWorkFactory

        ' complete before patch deployment graph is available for refresh
        Private Property _workNeededToBeDone As Integer = 6

        ' For dashboard




        Private _currentPatchSort As PatchSortOptions = PatchSortOptions.Compliance

        ''' <summary>
        ''' The show and hide search buttons start in opposite states: show is visible and hide is
        ''' collapsed.
        ''' </summary>
        Private _showSearchButtonVisibility As Visibility = Visibility.Visible

        Private _hideSearchButtonVisibility As Visibility = Visibility.Collapsed

        ''' <summary>
        ''' Public and settable, so another dialog service can be swapped in. The constructor's
        ''' error path hands it to LogExceptionAndShowMessage.
        ''' </summary>
        Public Property DialogService As IDialogService = New DialogService

#End Region

#Region " Commands "

#Region " Deployment Status Click Actions "

        ''' <summary>
        ''' Command fields are initialized before either constructor body runs, so command bindings
        ''' exist even on the parameterless XAML path.
        ''' </summary>
        Private _deploymentFailedCommand As RelayCommand = New RelayCommand(AddressOf DeploymentFailedAction)

        Private _deploymentNotAttemptedCommand As RelayCommand = New RelayCommand(AddressOf DeploymentNotAttemptedAction)

        Private _deploymentCommand As RelayCommand = New RelayCommand(AddressOf DeploymentAction)

        Private _deploymentSuccessCommand As RelayCommand = New RelayCommand(AddressOf DeploymentSuccessAction)

#End Region

#Region " Compliance Click Actions "

        Private _complianceCurrent As RelayCommand = New RelayCommand(AddressOf ComplianceCurrentAction)

        Private _patchSortComplianceCommand As RelayCommand = New RelayCommand(AddressOf PatchSortComplianceAction)

        Private _patchSortNameCommand As RelayCommand = New RelayCommand(AddressOf PatchSortNameAction)

#End Region

#Region " Patch Page/Search Actions "

        Private _patchPageRightCommand As RelayCommand = New RelayCommand(AddressOf PatchPageRightAction)

        Private _patchPageLeftCommand As RelayCommand = New RelayCommand(AddressOf PatchPageLeftAction)

        Private _searchButtonCommand As RelayCommand = New RelayCommand(AddressOf SearchButtonAction)

        Private _clearSearchCommand As RelayCommand = New RelayCommand(AddressOf ClearSearchAction)

        Private _itemsPerPageEnterCommand As RelayCommand = New RelayCommand(AddressOf ItemsPerPageEnterAction)

        Private _pageNumberEnterCommand As RelayCommand = New RelayCommand(AddressOf PageNumberEnterAction)

        Private _patchSearchEnterCommand As RelayCommand = New RelayCommand(AddressOf PatchSearchEnterAction)

        Private _openDocumentationLinkCommand As ICommand = New RelayCommand(AddressOf OpenDocumentationLinkAction)

#End Region

#End Region

#Region " Methods "

        ''' <summary>
        ''' Leaves the factory, callbacks and filter unset, and starts no background loads.
        ''' </summary>
        Public Sub New()
            ' for XAML constructors
        End Sub

        ' Use for normal constructor
        Public Sub New(unitOfWorkFactory As IUnitOfWorkFactory, currentTreeItem As LTTreeViewItem, currentFilter As PatchUserFilterViewModel, showOverlayAction As Action, hideOverlayAction As Action, showLoad As Action, hideLoad As Action)

            _loading = True

            Try
                Dim startTime = Date.Now

                _showOverlayAction = showOverlayAction
                _hideOverlayAction = hideOverlayAction

                _showLoadAction = showLoad
                _hideLoadAction = hideLoad

                Me.CurrentTreeItem = currentTreeItem
                CurrentPatchFilter = currentFilter

                _unitOfWorkFactory = unitOfWorkFactory

                ' Paging starts at page 1 with 10 patches per page. The page number goes through
                ' its property, while the page size is written straight to the backing field.
                PatchPageNumber = 1
                _patchesPerPage = 10

                ' For dashboard
                If My.Settings.FeatureBranch Then
                    ' With the feature-branch setting on, no queries run. The loading indicator is
                    ' hidden when _handleLoadAction is set, and empty data fills the dashboard.
                    If _handleLoadAction Then
                        _hideLoadAction.Invoke()
                    End If
                    LoadEmptyData()
                Else
                    ' Each worker's handlers are attached before its run starts, so a fast run
                    ' cannot finish without its completion handler. The page-count worker is wired
                    ' here but has no run call in this constructor.
                    AddHandler _loadStatusItemsWork.DoWork, AddressOf StatusItemsWork
                    AddHandler _loadStatusItemsWork.RunWorkerCompleted, AddressOf LoadStatusItemsWorkDone

                    AddHandler _loadDeploymentStatsWork.DoWork, AddressOf DeploymentStatsWork
                    AddHandler _loadDeploymentStatsWork.RunWorkerCompleted, AddressOf LoadDeploymentStatsWorkDone

                    AddHandler _loadSeverityBarGraphsWork.DoWork, AddressOf SeverityBarGraphsWork
                    AddHandler _loadSeverityBarGraphsWork.RunWorkerCompleted, AddressOf LoadSeverityBarGraphsWorkDone

                    AddHandler _loadCvssBarGraphsWork.DoWork, AddressOf CvssBarGraphsWork
                    AddHandler _loadCvssBarGraphsWork.RunWorkerCompleted, AddressOf LoadCvssBarGraphsWorkDone

                    AddHandler _loadPatchComplianceListWork.DoWork, AddressOf PatchComplianceListWork
                    AddHandler _loadPatchComplianceListWork.RunWorkerCompleted, AddressOf LoadPatchComplianceListWorkDone
                    ' Only the compliance-list worker allows cancellation; CancelAsync on a worker
                    ' without this flag throws InvalidOperationException.
                    _loadPatchComplianceListWork.WorkerSupportsCancellation = True

                    AddHandler _loadPatchPageCountWork.DoWork, AddressOf PatchPageCountWork
                    AddHandler _loadPatchPageCountWork.RunWorkerCompleted, AddressOf LoadPatchPageCountWorkDone

                    ' RunWorkerAsync throws InvalidOperationException on a busy worker, so a
                    ' still-running load is waited out on its completion event first. That wait
                    ' blocks the calling thread until the event is signaled.
                    If _loadStatusItemsWork.IsBusy Then
                        _loadStatusItemsWorkCompleted.WaitOne()
                    End If
                    _loadStatusItemsWork.RunWorkerAsync()

                    If _loadDeploymentStatsWork.IsBusy Then
                        _loadDeploymentStatsWorkCompleted.WaitOne()
                    End If
                    _loadDeploymentStatsWork.RunWorkerAsync()

                    If _loadSeverityBarGraphsWork.IsBusy Then
                        _loadSeverityBarGraphsWorkCompleted.WaitOne()
                    End If
                    _loadSeverityBarGraphsWork.RunWorkerAsync()

                    If _loadCvssBarGraphsWork.IsBusy Then
                        _loadCvssBarGraphsWorkCompleted.WaitOne()
                    End If
                    _loadCvssBarGraphsWork.RunWorkerAsync()

                    If _loadPatchComplianceListWork.IsBusy Then
                        _loadPatchComplianceListWorkCompleted.WaitOne()
                    End If
                    _loadPatchComplianceListWork.RunWorkerAsync()
                End If

                ' Set after the loads are started, matching the default compliance sort held in
                ' _currentPatchSort.
                PatchSortComplianceChecked = True

                ' Subtracting two Dates gives a TimeSpan, so the log records elapsed time, for
                ' example 00:00:00.2500000 for a quarter second.
                Dim endTime = Date.Now - startTime
                LogBackgroundEvent($"PatchDashboardStatsViewModel.New: {endTime}")
            Catch ex As Exception
                ' Exceptions from any step above, including a failed worker start, are caught
                ' here. They are passed with the overlay callbacks and the dialog service to
                ' LogExceptionAndShowMessage.
                LogExceptionAndShowMessage("Patch Manager Dashboard Stats Construction", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try

            _loading = False
        End Sub

#End Region

    End Class
End Namespace
