' Acts as the root view model of the patch manager window, holding three child page view models
' (dashboard, approvals and configuration), one of which is exposed as SelectedPage. Children get
' small Action delegates from this class, so they can toggle the overlay, the loading flag, menu
' selection flags and history without a reference back to it. Navigation is recorded on back and
' forward stacks of (top page, inner page, window title) tuples, which the Back and Forward
' commands replay. The constructor builds the dashboard, and AfterInitialCreationSetup must be
' called afterwards to wire events and clear the loading flag.
Imports System.Windows
Imports System.Windows.Controls
Imports IxbeDor
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Interfaces
Imports System.Text.RegularExpressions
Imports EvvaLin.Data.Access

Namespace ViewModels
''' <summary>
''' Root View Model for the Patch Manager Window.  
''' Contains the user control menu navigation as well as the currently selected page.
''' </summary>
Public Class PatchManagerViewModel
    Inherits IxbeDor.ViewModelBase

#Region "Private Attributes"
    ''' <summary>
    ''' Back history. Item1 is the top-level page, Item2 is that page's inner page (Nothing for
    ''' approvals), and Item3 is the window title at the moment of the push.
    ''' </summary>
    Private _PageHistoryBack As New Stack(Of Tuple(Of ViewModelBase, ViewModelBase, String))
    Private Property PageHistoryBack() As Stack(Of Tuple(Of ViewModelBase, ViewModelBase, String))
        Get
            Return _PageHistoryBack
        End Get
        Set(value As Stack(Of Tuple(Of ViewModelBase, ViewModelBase, String)))
            _PageHistoryBack = value
        End Set
    End Property
    ''' <summary>
    ''' Forward history, filled only by BackAction. Every Show command clears it, and so does the
    ''' configuration page through _clearForwardHistory, so Forward only replays pages that Back has
    ''' just left.
    ''' </summary>
    Private _PageHistoryForward As New Stack(Of Tuple(Of ViewModelBase, ViewModelBase, String))
    Private Property PageHistoryForward() As Stack(Of Tuple(Of ViewModelBase, ViewModelBase, String))
        Get
            Return _PageHistoryForward
        End Get
        Set(value As Stack(Of Tuple(Of ViewModelBase, ViewModelBase, String)))
            _PageHistoryForward = value
        End Set
    End Property
    ''' <summary>
    ''' Overlay delegates handed to each child view model and to LogExceptionAndShowMessage. They
    ''' switch between Hidden and Visible and never return to Collapsed.
    ''' </summary>
    Private _hideOverlayAction As Action = Sub()
                                               OverlayVisibility = Visibility.Hidden
                                           End Sub
    Private _showOverlayAction As Action = Sub()
                                               OverlayVisibility = Visibility.Visible
                                           End Sub

    ''' <summary>
    ''' Given to the approvals view model so it can recompute the approval alert. _pushBackHistory
    ''' is handed to the dashboard and to configuration so their inner navigation lands on this
    ''' window's back stack.
    ''' </summary>
    Private _updateApprovalAlerts As Action = AddressOf SetApprovalAlertNumber
    Private _pushBackHistory As Action = AddressOf PushBackHistory
    Private _clearForwardHistory As Action = Sub()
                                                 PageHistoryForward.Clear()
                                             End Sub
    ''' <summary>
    ''' Given to the configuration view model so it can trigger the same path as the Back command.
    ''' </summary>
    Private _backAction As Action = Sub()
                                        BackAction(Nothing)
                                    End Sub
    ''' <summary>
    ''' Children call _showLoad and _hideLoad around their background work. This class shows the
    ''' load state before starting tasks and leaves hiding it to the child that finishes the work.
    ''' </summary>
    Private _showLoad As Action = Sub()
                                      DataAccessing = True
                                  End Sub
    Private _hideLoad As Action = Sub()
                                      DataAccessing = False
                                  End Sub
    ''' <summary>
    ''' Let the dashboard move the menu highlight to Patches or Devices when it switches its own
    ''' inner page.
    ''' </summary>
    Private _setPatches As Action = Sub()
                                        PatchesSelected = True
                                    End Sub
    Private _setDevices As Action = Sub()
                                        DevicesSelected = True
                                    End Sub

    ''' <summary>
    ''' Cleared only after every step of AfterInitialCreationSetup succeeds, so later successful
    ''' calls do nothing. A failed attempt leaves it set, and a later call runs the whole sequence
    ''' again.
    ''' </summary>
    Private _initialSetupNeeded As Boolean = True
#End Region

#Region "Gets/Sets"
    Private _dashboardViewModel As PatchManagerDashboardViewModel
    Public Property DashboardViewModel As PatchManagerDashboardViewModel
        Get
            Return _dashboardViewModel
        End Get
        Set(value As PatchManagerDashboardViewModel)
            SetProperty(_dashboardViewModel, value)
        End Set
    End Property
    Private _configurationViewModel As PatchManagerConfigurationViewModel
    Public Property ConfigurationViewModel As PatchManagerConfigurationViewModel
        Get
            Return _configurationViewModel
        End Get
        Set(value As PatchManagerConfigurationViewModel)
            SetProperty(_configurationViewModel, value)
        End Set
    End Property
    Private _approvalsViewModel As PatchManagerApprovalsViewModel
    Public Property ApprovalsViewModel As PatchManagerApprovalsViewModel
        Get
            Return _approvalsViewModel
        End Get
        Set(value As PatchManagerApprovalsViewModel)
            SetProperty(_approvalsViewModel, value)
        End Set
    End Property
    ''' <summary>
    ''' Always one of the three child view models. The code tells them apart by reference comparison
    ''' with Is, not by type.
    ''' </summary>
    Private _selectedPage As ViewModelBase
    Public Property SelectedPage As ViewModelBase
        Get
            Return _selectedPage
        End Get
        Set(value As ViewModelBase)
            SetProperty(_selectedPage, value)
        End Set
    End Property

    ''' <summary>
    ''' Matches the dashboard's global view at startup. The constructor replaces it with "Devices"
    ''' when the stats dashboard is disabled.
    ''' </summary>
    Private _windowTitle As String = "Dashboard (Global)"
    Public Property WindowTitle As String
        Get
            Return _windowTitle
        End Get
        Set(value As String)
            SetProperty(_windowTitle, value)
        End Set
    End Property


    Private _currentTreeItem As LTTreeViewItem
    ''' <summary>
    ''' The setter reads value.FullName without a check, so callers must pass a non-null tree item.
    ''' Each change also rebuilds the dashboard window title.
    ''' </summary>
    Public Property CurrentTreeItem As LTTreeViewItem
        Get
            Return _currentTreeItem
        End Get
        Set(value As LTTreeViewItem)
            SetProperty(_currentTreeItem, value)
            UpdateDashboardWindowTitle(value.FullName)
        End Set
    End Property

    Private _unitOfWorkFactory As IUnitOfWorkFactory
    Public ReadOnly Property UnitOfWorkFactory As IUnitOfWorkFactory
        Get
            Return _unitOfWorkFactory
        End Get
    End Property

    ''' <summary>
    ''' Starts Collapsed, so no overlay space is reserved until a child first shows it.
    ''' </summary>
    Private _overlayVisibility As Visibility = Visibility.Collapsed
    Public Property OverlayVisibility As Visibility
        Get
            Return _overlayVisibility
        End Get
        Set(value As Visibility)
            SetProperty(_overlayVisibility, value)
        End Set
    End Property

    ''' <summary>
    ''' Driven only by SetApprovalAlertNumber, which runs on the UI dispatcher.
    ''' </summary>
    Private _approvalAlertVisibility As Visibility = Visibility.Collapsed
    Public Property ApprovalAlertVisibility As Visibility
        Get
            Return _approvalAlertVisibility
        End Get
        Set(value As Visibility)
            SetProperty(_approvalAlertVisibility, value)
        End Set
    End Property

    Private _approvalAlerts As String
    Public Property ApprovalAlerts As String
        Get
            Return _approvalAlerts
        End Get
        Set(value As String)
            SetProperty(_approvalAlerts, value)
        End Set
    End Property
    ''' <summary>
    ''' True from construction until AfterInitialCreationSetup finishes, and toggled afterwards by
    ''' _showLoad and _hideLoad.
    ''' </summary>
    Private _dataAccessing As Boolean
    Public Property DataAccessing As Boolean
        Get
            Return _dataAccessing
        End Get
        Set(value As Boolean)
            SetProperty(_dataAccessing, value)
        End Set
    End Property

    ''' <summary>
    ''' Menu selection flags. This class only ever sets them to True, either from navigation
    ''' commands or from the child delegates.
    ''' </summary>
    Private _dashboardSelected As Boolean = True
    Public Property DashboardSelected As Boolean
        Get
            Return _dashboardSelected
        End Get
        Set(value As Boolean)
            SetProperty(_dashboardSelected, Value)
        End Set
    End Property

    Private _patchesSelected As Boolean = False
    Public Property PatchesSelected As Boolean
        Get
            Return _patchesSelected
        End Get
        Set(value As Boolean)
            SetProperty(_patchesSelected, Value)
        End Set
    End Property

    Private _devicesSelected As Boolean = False
    Public Property DevicesSelected As Boolean
        Get
            Return _devicesSelected
        End Get
        Set(value As Boolean)
            SetProperty(_devicesSelected, Value)
        End Set
    End Property

    Private _approvalsSelected As Boolean = False
    Public Property ApprovalsSelected As Boolean
        Get
            Return _approvalsSelected
        End Get
        Set(value As Boolean)
            SetProperty(_approvalsSelected, Value)
        End Set
    End Property

    Private _configureSelected As Boolean = False
    Public Property ConfigureSelected As Boolean
        Get
            Return _configureSelected
        End Get
        Set(value As Boolean)
            SetProperty(_configureSelected, Value)
        End Set
    End Property

    ''' <summary>
    ''' Computed once in the constructor from configuration and also passed to the dashboard. It
    ''' does not follow later configuration changes.
    ''' </summary>
    Private _isStatsVisible As Boolean = True
    Public ReadOnly Property IsStatsVisible As Boolean
        Get
            Return _isStatsVisible
        End Get
    End Property

    ''' <summary>
    ''' Used for every error message this class shows.
    ''' </summary>
    Public Property DialogService As IxbeDor.Services.IDialogService = New IxbeDor.Services.DialogService
#End Region
    ''' <summary>
    ''' Any exception during construction is logged and shown instead of thrown, so a caller can get
    ''' an instance whose dashboard or license flag was never set.
    ''' </summary>
    Public Sub New(unitOfWorkFactory As IUnitOfWorkFactory)
        Try
            IndicatorService.PatchManagerCompletionTracker.RegisterTask(False)
            _unitOfWorkFactory = unitOfWorkFactory
            DataAccessing = True
            _isStatsVisible = ShowStatsDashboard()
            ' The dashboard receives the overlay and loading delegates plus the shared
            ' unit-of-work factory, so all data access goes through the same factory.
            DashboardViewModel = New PatchManagerDashboardViewModel(_showOverlayAction, _hideOverlayAction, _showLoad, _hideLoad, True, unitOfWorkFactory) With {
                .IsStatsVisible = IsStatsVisible
            }
            DashboardViewModel.SetDevicesSelected = _setDevices
            DashboardViewModel.SetPatchesSelected = _setPatches
            ' Blocks the constructor until the license lookup completes, because it reads .Result.
            SetIfAppCareIsLicensed()
            SelectedPage = DashboardViewModel
            ' With stats disabled, the title and menu start on Devices while SelectedPage is still
            ' the dashboard view model.
            If Not IsStatsVisible Then
                WindowTitle = "Devices"
                DevicesSelected = True
            End If
        Catch ex As Exception
            LogExceptionAndShowMessage("Patch Manager Construction", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    ''' <summary>
    ''' Second phase of startup. It sets the alert, joins the dashboard to the back history and tree
    ''' selection, runs the dashboard's own setup and only then drops the loading flag.
    ''' </summary>
    Public Sub AfterInitialCreationSetup()
        If _initialSetupNeeded Then
            Try
                _unitOfWorkFactory = UnitOfWorkFactory
                SetApprovalAlertNumber()
                DashboardViewModel.PushBackHistory = _pushBackHistory
                ' Tree selection flows from the dashboard to TreeItemChanged, then to
                ' CurrentTreeItem, and then to the window title.
                AddHandler DashboardViewModel.TreeNodeSelectionChanged, AddressOf TreeItemChanged
                DashboardViewModel.AfterInitialCreationSetup()
                DataAccessing = False
                _initialSetupNeeded = False
            Catch ex As Exception
                LogExceptionAndShowMessage("Patch Manager Initialization", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
        End If
    End Sub

#Region "Refresh Command"
    'call refesh action on selected page ViewModel.
    Private _refreshCommand As New RelayCommand(AddressOf RefreshAction)
    ''' <summary>
    ''' The dashboard is refreshed synchronously twice: once for the current tree item's stats and
    ''' once for the tree view. Approvals and configuration refresh on a background task after the
    ''' load state is shown. The alert is recomputed in every case.
    ''' </summary>
    Private Sub RefreshAction(prop As Object)
        Try
            If SelectedPage Is DashboardViewModel Then
                DashboardViewModel.RefreshAction(CurrentTreeItem)   'Refresh the dashboard stats
                DashboardViewModel.RefreshAction(DashboardViewModel.TreeViewModel)  'Refresh the treeview.
            ElseIf SelectedPage Is ApprovalsViewModel Then
                _showLoad.Invoke() 'Show load screen
                Task.Factory.StartNew(Sub()
                                          ApprovalsViewModel.RefreshAction()
                                      End Sub)
            ElseIf SelectedPage Is ConfigurationViewModel Then
                _showLoad.Invoke()
                ' AddressOf binds to the ConfigurationViewModel instance current at this moment.
                Task.Factory.StartNew(AddressOf ConfigurationViewModel.RefreshSelectedPage)
            End If
            'Update alerts
            SetApprovalAlertNumber()
        Catch ex As Exception
            LogExceptionAndShowMessage("Refreshing", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub
    Public ReadOnly Property RefreshCommand() As ICommand
        Get
            Return _refreshCommand
        End Get
    End Property
#End Region

#Region "Show Page Commands"
    Private _showDashBoard As New RelayCommand(AddressOf ShowDashboardAction)
    Public ReadOnly Property ShowDashboardCommand As ICommand
        Get
            Return _showDashBoard
        End Get
    End Property
    ''' <summary>
    ''' Returns early when the stats page is already showing, so clicking the same menu item adds no
    ''' duplicate history entry.
    ''' </summary>
    Private Sub ShowDashboardAction(prop As Object)
        Try
            If SelectedPage Is DashboardViewModel Then
                If DashboardViewModel.SelectedPage Is DashboardViewModel.DashboardStatsViewModel Then
                    Exit Sub
                End If
            End If
            LogBackgroundEvent("ShowDashboardAction Showing Dashboard Stats")
            PageHistoryForward.Clear()
            ' Must run before SelectedPage and the inner page change, because it records the
            ' location being left.
            PushBackHistory()
            DashboardViewModel.ShowDashboardViewAction(Nothing)
            SelectedPage = DashboardViewModel
            ' Example: with no tree item the title becomes "Dashboard (Global)". With a tree item
            ' whose FullName is "Site A", it becomes "Dashboard (Site A)".
            If CurrentTreeItem Is Nothing Then
                UpdateDashboardWindowTitle("Global")
            Else
                UpdateDashboardWindowTitle(CurrentTreeItem.FullName)
            End If
        Catch ex As Exception
            LogExceptionAndShowMessage("Showing dashboard", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    Private _showPatches As New RelayCommand(AddressOf ShowPatchesAction)
    Public ReadOnly Property ShowPatchesCommand As ICommand
        Get
            Return _showPatches
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as ShowDashboardAction, ending on the dashboard's patches inner page.
    ''' </summary>
    Private Sub ShowPatchesAction(prop As Object)
        Try
            If SelectedPage Is DashboardViewModel Then
                If DashboardViewModel.SelectedPage Is DashboardViewModel.DashboardPatchesViewModel Then
                    Exit Sub
                End If
            End If

            PageHistoryForward.Clear()
            PushBackHistory()
            DashboardViewModel.ShowPatchViewAction(Nothing)
            SelectedPage = DashboardViewModel
            If CurrentTreeItem Is Nothing Then
                UpdateDashboardWindowTitle("Global")
            Else
                UpdateDashboardWindowTitle(CurrentTreeItem.FullName)
            End If
        Catch ex As Exception
            LogExceptionAndShowMessage("Showing patches page", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    Private _showDevices As New RelayCommand(AddressOf ShowDevicesAction)
    Public ReadOnly Property ShowDevicesCommand As ICommand
        Get
            Return _showDevices
        End Get
    End Property
    ''' <summary>
    ''' Same pattern again, ending on the dashboard's devices inner page.
    ''' </summary>
    Private Sub ShowDevicesAction(prop As Object)
        Try
            If SelectedPage Is DashboardViewModel Then
                If DashboardViewModel.SelectedPage Is DashboardViewModel.DashboardDevicesViewModel Then
                    Exit Sub
                End If
            End If
            PageHistoryForward.Clear()
            PushBackHistory()
            DashboardViewModel.ShowDeviceViewAction(Nothing)
            SelectedPage = DashboardViewModel
            If CurrentTreeItem Is Nothing Then
                UpdateDashboardWindowTitle("Global")
            Else
                UpdateDashboardWindowTitle(CurrentTreeItem.FullName)
            End If
        Catch ex As Exception
            LogExceptionAndShowMessage("Showing devices page", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    Private _showApprovals As New RelayCommand(AddressOf ShowApprovalsAction)
    Public ReadOnly Property ShowApprovalsCommand As ICommand
        Get
            Return _showApprovals
        End Get
    End Property
    ''' <summary>
    ''' The approvals page is created lazily on first use. Its setup then runs on a background task
    ''' while the page is shown at once under the load state.
    ''' </summary>
    Private Sub ShowApprovalsAction(prop As Object)
        Try
            If SelectedPage Is ApprovalsViewModel Then
                Exit Sub
            End If
            LogBackgroundEvent("PatchManagerViewModel.ShowApprovalsAction")
            PageHistoryForward.Clear()
            PushBackHistory()
            ' Later visits reuse the same instance, so its state persists between visits.
            If ApprovalsViewModel Is Nothing Then
                _showLoad.Invoke()
                ApprovalsViewModel = New PatchManagerApprovalsViewModel(_showOverlayAction, _hideOverlayAction, _updateApprovalAlerts, _showLoad, _hideLoad, UnitOfWorkFactory)
                Task.Factory.StartNew(AddressOf ApprovalsViewModel.AfterInitialCreationSetup)
            End If
            SelectedPage = ApprovalsViewModel
            WindowTitle = "Approvals"
        Catch ex As Exception
            LogExceptionAndShowMessage("Showing approvals page", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    Private _showConfiguration As New RelayCommand(AddressOf ShowConfigurationAction)
    Public ReadOnly Property ShowConfigurationCommand As ICommand
        Get
            Return _showConfiguration
        End Get
    End Property
    ''' <summary>
    ''' Lazily creates the configuration page and hands it the back, forward-clearing and
    ''' push-history delegates, so its inner navigation joins this window's stacks.
    ''' </summary>
    Private Sub ShowConfigurationAction(prop As Object)
        Try
            If SelectedPage Is ConfigurationViewModel Then
                Exit Sub
            End If
            LogBackgroundEvent("PatchManagerViewModel.ShowConfigurationAction")
            PageHistoryForward.Clear()
            PushBackHistory()

            If ConfigurationViewModel Is Nothing Then
                ConfigurationViewModel = New PatchManagerConfigurationViewModel(_showOverlayAction, _hideOverlayAction, _backAction, _showLoad, _hideLoad, UnitOfWorkFactory)
                ConfigurationViewModel.ClearForwardHistoryAction = _clearForwardHistory
                ConfigurationViewModel.PushBackHistoryAction = _pushBackHistory
                _showLoad.Invoke()
                Task.Factory.StartNew(AddressOf ConfigurationViewModel.AfterInitialCreationSetup)
            End If
            SelectedPage = ConfigurationViewModel
            WindowTitle = "Configuration"
        Catch ex As Exception
            LogExceptionAndShowMessage("Showing configuration page", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    Private _showNotifications As New RelayCommand(AddressOf ShowNotificationsAction)
    Public ReadOnly Property ShowNotificationsCommand As ICommand
        Get
            Return _showNotifications
        End Get
    End Property
    Private Sub ShowNotificationsAction(prop As Object)
    End Sub

#End Region

#Region "Back and forward commands"

    Private _backCommand As New RelayCommand(AddressOf BackAction)
    Public ReadOnly Property BackCommand As ICommand
        Get
            Return _backCommand
        End Get
    End Property
    ''' <summary>
    ''' Pops the back stack and pushes the current location onto the forward stack before switching,
    ''' so Forward can return. It then restores the inner page, the menu flag and the saved title.
    ''' </summary>
    Private Sub BackAction(prop As Object)
        Try
            If PageHistoryBack.Count > 0 Then
                Dim vm = PageHistoryBack.Pop()
                PushForwardHistory()
                SelectedPage = vm.Item1
                If SelectedPage Is DashboardViewModel Then
                    DashboardViewModel.SelectedPage = vm.Item2
                    ' Matches exact runtime types, so an inner page of any other type only gets
                    ' its page and title restored.
                    Select Case vm.Item2.GetType
                        Case GetType(PatchDashboardStatsViewModel)
                            DashboardSelected = True
                        Case GetType(PatchDashboardDevicesViewModel)
                            ' Filters are cleared so the restored devices page is shown unfiltered
                            ' rather than with the filter used when it was left.
                            CType(vm.Item2, PatchDashboardDevicesViewModel).PatchesFilterCriteria = Nothing
                            CType(vm.Item2, PatchDashboardDevicesViewModel).DevicesFilterCriteria = Nothing
                            DevicesSelected = True
                        Case GetType(PatchDashboardPatchesViewModel)
                            CType(vm.Item2, PatchDashboardPatchesViewModel).PatchesFilterCriteria = Nothing
                            CType(vm.Item2, PatchDashboardPatchesViewModel).DeploymentsFilterCriteria = Nothing
                            PatchesSelected = True
                    End Select
                ElseIf SelectedPage Is ConfigurationViewModel Then
                    ConfigureSelected = True
                    ConfigurationViewModel.SelectedPage = vm.Item2
                    ' Only the groups page is refreshed on Back. ForwardAction does not do this.
                    If TypeOf ConfigurationViewModel.SelectedPage Is PatchManagerGroupsViewModel Then
                        ConfigurationViewModel.RefreshSelectedPage()
                    End If
                ElseIf SelectedPage Is ApprovalsViewModel Then
                    ApprovalsSelected = True
                End If
                WindowTitle = vm.Item3
            End If
        Catch ex As Exception
            LogExceptionAndShowMessage("Navigating to previous page", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    Private _forwardCommand As New RelayCommand(AddressOf ForwardAction)
    Public ReadOnly Property ForwardCommand As ICommand
        Get
            Return _forwardCommand
        End Get
    End Property
    ''' <summary>
    ''' Mirrors BackAction: it pops the forward stack and pushes the current location onto the back
    ''' stack.
    ''' </summary>
    Private Sub ForwardAction(prop As Object)
        Try
            If PageHistoryForward.Count > 0 Then
                Dim vm = PageHistoryForward.Pop()
                PushBackHistory()
                SelectedPage = vm.Item1
                If SelectedPage Is DashboardViewModel Then
                    DashboardViewModel.SelectedPage = vm.Item2
                    Select Case vm.Item2.GetType
                        Case GetType(PatchDashboardStatsViewModel)
                            DashboardSelected = True
                        Case GetType(PatchDashboardDevicesViewModel)
                            CType(vm.Item2, PatchDashboardDevicesViewModel).PatchesFilterCriteria = Nothing
                            CType(vm.Item2, PatchDashboardDevicesViewModel).DevicesFilterCriteria = Nothing
                            DevicesSelected = True
                        Case GetType(PatchDashboardPatchesViewModel)
                            CType(vm.Item2, PatchDashboardPatchesViewModel).PatchesFilterCriteria = Nothing
                            CType(vm.Item2, PatchDashboardPatchesViewModel).DeploymentsFilterCriteria = Nothing
                            PatchesSelected = True
                    End Select
                ElseIf SelectedPage Is ApprovalsViewModel Then
                    ApprovalsSelected = True
                ElseIf SelectedPage Is ConfigurationViewModel Then
                    ConfigureSelected = True
                    ConfigurationViewModel.SelectedPage = vm.Item2
                End If
                WindowTitle = vm.Item3
            End If
        Catch ex As Exception
            LogExceptionAndShowMessage("Navigating to next page", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

#End Region

    Private Sub TreeItemChanged(ByVal treeItem As LTTreeViewItem)
        CurrentTreeItem = treeItem
    End Sub

    Private Sub UpdateDashboardWindowTitle(ByVal titleInfo As String)
        LogBackgroundEvent("PatchManagerViewModel.UpdateDashboardWindow")
        ' Only acts while the dashboard is the selected page, and compares its exact type. On any
        ' other page the title is left as is.
        If SelectedPage.GetType = GetType(PatchManagerDashboardViewModel) Then
            ' With no inner page yet, the configuration setting picks the label. For example,
            ' titleInfo "Global" gives "Dashboard (Global)", or "Devices (Global)" when stats are
            ' disabled.
            If DashboardViewModel.SelectedPage Is Nothing Then
                If ShowStatsDashboard() Then
                    WindowTitle = $"Dashboard ({titleInfo})"
                Else
                    WindowTitle = $"Devices ({titleInfo})"
                End If
            Else
                ' Inner page types not listed here leave the title unchanged.
                Select Case DashboardViewModel.SelectedPage.GetType
                    Case GetType(PatchDashboardStatsViewModel)
                        WindowTitle = $"Dashboard ({titleInfo})"
                    Case GetType(PatchDashboardPatchesViewModel)
                        WindowTitle = $"Patches ({titleInfo})"
                    Case GetType(PatchDashboardDevicesViewModel)
                        WindowTitle = $"Devices ({titleInfo})"
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Queued asynchronously on the UI dispatcher, so it returns before the query runs and the
    ''' visibility is set on the UI thread.
    ''' </summary>
    Private Sub SetApprovalAlertNumber()
        Application.Current.Dispatcher.BeginInvoke(New Action(
        Sub()
            Try
                ' Looks for one hotfix with no approval setting under the policy that requires
                ' approval. Only the exact string "True" shows the alert; any other result hides
                ' it.
                If objdbCMD.GetSQL("SELECT RequiresApproval FROM ((`evvalin`.`approvalpolicies`  JOIN `evvalin`.`hotfixdata`)  LEFT JOIN `evvalin`.`patchapprovalsettings` ON (((`evvalin`.`approvalpolicies`.`ID` = `evvalin`.`patchapprovalsettings`.`ApprovalPolicyID`)   AND (`evvalin`.`hotfixdata`.`LTProductKey` = `evvalin`.`patchapprovalsettings`.`HotFixID`)   AND (`evvalin`.`hotfixdata`.`OS` = `evvalin`.`patchapprovalsettings`.`OS`)))) WHERE ISNULL(`evvalin`.`patchapprovalsettings`.`Approval`) AND ApprovalPolicies.ID = (SELECT id FROM approvalpolicies WHERE requiresapproval = 1) LIMIT 1", "-9999") = "True" Then
                    ApprovalAlertVisibility = Visibility.Visible
                Else
                    ApprovalAlertVisibility = Visibility.Hidden
                End If
            Catch ex As Exception
                LogExceptionAndShowMessage("Set approvals alert", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
        End Sub))
    End Sub

    ''' <summary>
    ''' Creates a new unit of work on each call.
    ''' </summary>
    Private Function GetUnitOfWork() As IUnitOfWork
        Return UnitOfWorkFactory.CreateUnitOfWork()
    End Function

    ''' <summary>
    ''' Records nothing when SelectedPage is not one of the three known child view models. Approvals
    ''' has no inner page, so Item2 is Nothing.
    ''' </summary>
    Private Sub PushBackHistory()
        If SelectedPage Is DashboardViewModel Then
            PageHistoryBack.Push(New Tuple(Of ViewModelBase, ViewModelBase, String)(SelectedPage, DashboardViewModel.SelectedPage, WindowTitle))
        ElseIf SelectedPage Is ConfigurationViewModel Then
            PageHistoryBack.Push(New Tuple(Of ViewModelBase, ViewModelBase, String)(SelectedPage, ConfigurationViewModel.SelectedPage, WindowTitle))
        ElseIf SelectedPage Is ApprovalsViewModel Then
            PageHistoryBack.Push(New Tuple(Of ViewModelBase, ViewModelBase, String)(SelectedPage, Nothing, WindowTitle))
        End If
    End Sub

    ''' <summary>
    ''' Same tuple shape as PushBackHistory, used only by BackAction.
    ''' </summary>
    Private Sub PushForwardHistory()
        If SelectedPage Is DashboardViewModel Then
            PageHistoryForward.Push(New Tuple(Of ViewModelBase, ViewModelBase, String)(SelectedPage, DashboardViewModel.SelectedPage, WindowTitle))
        ElseIf SelectedPage Is ConfigurationViewModel Then
            PageHistoryForward.Push(New Tuple(Of ViewModelBase, ViewModelBase, String)(SelectedPage, ConfigurationViewModel.SelectedPage, WindowTitle))
        ElseIf SelectedPage Is ApprovalsViewModel Then
            PageHistoryForward.Push(New Tuple(Of ViewModelBase, ViewModelBase, String)(SelectedPage, Nothing, WindowTitle))
        End If
    End Sub

    ''' <summary>
    ''' Failures are only logged, so objConfig.IsLicensedForAppCare keeps whatever value it had
    ''' before.
    ''' </summary>
    Private Sub SetIfAppCareIsLicensed()
        Try
            Dim productData = GetUnitOfWork().LicensedProducts.GetLicensedProductData("LT-App-Care2").Result
            objConfig.IsLicensedForAppCare = IsProductLicenseActive(productData)
            LogBackgroundEvent("PatchManagerViewModel.SetIfAppCareIsLicensed Completed")
        Catch ex As Exception
            LogEvent($"Error looking for Third Party license: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Matches "active": only when it is immediately followed by true, ignoring case. For example,
    ''' {"active":true} gives True, while {"active": true} (with a space) and {"active":false} give
    ''' False. A null input makes Regex.Match throw.
    ''' </summary>
    Public Function IsProductLicenseActive(productJsonData As String) As Boolean
        Dim pattern = "\""active\"":(?=true)"
        Return Regex.Match(productJsonData, pattern, RegexOptions.IgnoreCase).Success
    End Function

    Private Function ShowStatsDashboard() As Boolean
        ' CBool accepts "TRUE" or "FALSE" text. A value of TRUE disables the stats dashboard, and
        ' non-boolean text throws InvalidCastException.
        Return Not CBool(objconfig.Prop("DisablePatchManagerDashboard", "FALSE"))
    End Function

    ''' <summary>
    ''' Passes close handling on to the dashboard. Errors are logged in the background rather than
    ''' shown to the user.
    ''' </summary>
    Public Sub OnClose()
        Try
            If DashboardViewModel IsNot Nothing Then
                DashboardViewModel.OnClose()
            End If
        Catch ex As Exception
            LogBackgroundEvent($"Error in PatchManagerWindow.OnClose: {ex.Message}")
        End Try
    End Sub

End Class
End Namespace
