' Backs the patch approvals page. It lists the patches discovered under the selected approval
' policy and the patches that already have a stored setting for it, and its commands write
' approval, stage, action and version choices back to the database. A one-time setup call after
' construction loads the policy list, the filter view model and both grids. Choosing a policy,
' changing a filter or running a command then reloads the grids from the shared filter lists and
' the current policy. Filter edits are debounced by a one-shot timer and replayed on the UI
' thread, and each stored change is audited per patch.
Imports EvvaLinCommon
Imports IxbeDor
Imports MireVia.PatchManagerModels
Imports MireVia.modMain
Imports System.ComponentModel
Imports System.Timers
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.ViewModels
Imports System
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.ServiceProcess
Imports System.Text

Namespace ViewModels

    ''' <summary>
    ''' The host supplies five UI callbacks and a unit-of-work factory. Reads go through fresh units
    ''' of work from that factory or through direct SQL. Every grid reload keys on
    ''' _currentApprovalPolicy and on the filter lists filled by LoadFilterItems.
    ''' </summary>
    Public Class PatchManagerApprovalsViewModel
        Inherits ViewModelBase

        Private _unitOfWorkFactory As IUnitOfWorkFactory

        Private _approvalPolicyQueryable As IQueryable(Of ApprovalPolicy)
        ''' <summary>
        ''' Policies that require approval come first, then the rest, each group sorted by name. Its
        ''' indexes match ApprovalPolicyCollection one for one, so SelectedApprovalPolicy indexes
        ''' both; the two must always be rebuilt together.
        ''' </summary>
        Private _approvalPolicyList As New List(Of ApprovalPolicy)
        ''' <summary>
        ''' The policy whose patches the grids show. Only LoadApprovalPolicyPatchesAction replaces
        ''' it, and every query, insert, update and audit entry in this class uses its ID or Name.
        ''' </summary>
        Private _currentApprovalPolicy As New ApprovalPolicy
        ''' <summary>
        ''' Set in the constructor and cleared only as the last step of a successful
        ''' AfterInitialCreationSetup. A setup that throws therefore runs again on the next call,
        ''' and a successful one never repeats.
        ''' </summary>
        Private _initialSetupNeeded As Boolean


        ''' <summary>
        ''' Filter values rebuilt by LoadFilterItems and read by both grid loaders. An empty list
        ''' adds no condition for that field, so the grids then show every value of it.
        ''' </summary>
        Private Property _severityItems As List(Of String)
        Private Property _cvssItems As List(Of Integer)
        Private Property _osItems As List(Of String)
        Private Property _approvalItems As List(Of Integer)
        Private Property _categoryItems As List(Of String)
        Private Property _manufacturerItems As List(Of String)
        Private Property _currentFilterComputers As List(Of Integer)

        ''' <summary>
        ''' One-shot timer that debounces filter changes; it is created near the end of the initial
        ''' setup.
        ''' </summary>
        Private _filterTimer As System.Timers.Timer

        Public Property ShowOverlayAction As Action

        Public Property HideOverlayAction As Action

        ''' <summary>
        ''' Invoked after each discovered-patch approval change. The command handlers reach it
        ''' through _updateApprovalAlertsAction, the backing field VB generates for this
        ''' auto-property (identifiers are case-insensitive).
        ''' </summary>
        Public Property UpdateApprovalAlertsAction As Action

        Public Property ShowLoadAction As Action

        Public Property HideLoadAction As Action

        Private _discoveredPatchesCollection As DiscoveredPatchesListSource
        ''' <summary>
        ''' Each read wraps the current list source in a new EvvaLinListSource.
        ''' LoadDiscoveredPatches swaps the source and raises a change notification for this name,
        ''' so bindings read the property again.
        ''' </summary>
        Public ReadOnly Property DiscoveredPatchesCollection As IListSource
            Get
                Return New EvvaLinListSource(_discoveredPatchesCollection)
            End Get
        End Property

        Private _focusedDiscoveredPatch As DiscoveredPatchViewModel
        ''' <summary>
        ''' First item of the multi-selection, or Nothing when nothing is selected. The CVSS modal
        ''' reads it, while the bulk commands act on the whole collection.
        ''' </summary>
        Public ReadOnly Property SelectedDiscoveredPatch As DiscoveredPatchViewModel
            Get
                If (SelectedDiscoveredPatchesCollection IsNot Nothing AndAlso SelectedDiscoveredPatchesCollection.Count > 0) Then
                    Return SelectedDiscoveredPatchesCollection(0)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Property FocusedDiscoveredPatch As DiscoveredPatchViewModel
            Get
                Return _focusedDiscoveredPatch
            End Get
            Set(ByVal value As DiscoveredPatchViewModel)
                SetProperty(_focusedDiscoveredPatch, value, "FocusedDiscoveredPatch")
            End Set
        End Property

        Private _selectedDiscoveredPatchesCollection As ObservableCollection(Of DiscoveredPatchViewModel)
        Public Property SelectedDiscoveredPatchesCollection As ObservableCollection(Of DiscoveredPatchViewModel)
            Get
                Return _selectedDiscoveredPatchesCollection
            End Get
            Set(ByVal value As ObservableCollection(Of DiscoveredPatchViewModel))
                ' An assignment of Nothing, such as a grid clearing its binding, is ignored. The
                ' commands' Count checks therefore never meet a null collection once setup has
                ' run.
                If value IsNot Nothing Then
                    SetProperty(_selectedDiscoveredPatchesCollection, value, "SelectedDiscoveredPatchesCollection")
                End If
            End Set
        End Property

        Private _setPatchesCollection As ObservableCollection(Of SetPatchGridListItem)
        Public Property SetPatchesCollection As ObservableCollection(Of SetPatchGridListItem)
            Get
                Return _setPatchesCollection
            End Get
            Set(ByVal value As ObservableCollection(Of SetPatchGridListItem))
                SetProperty(_setPatchesCollection, value, "SetPatchesCollection")
            End Set
        End Property

        Private _selectedSetPatch As SetPatchGridListItem
        Public Property SelectedSetPatch As SetPatchGridListItem
            Get
                Return _selectedSetPatch
            End Get
            Set(ByVal value As SetPatchGridListItem)
                SetProperty(_selectedSetPatch, value, "SelectedSetPatch")
            End Set
        End Property

        Private _selectedSetPatchesCollection As ObservableCollection(Of SetPatchGridListItem)
        Public Property SelectedSetPatchesCollection As ObservableCollection(Of SetPatchGridListItem)
            Get
                Return _selectedSetPatchesCollection
            End Get
            Set(ByVal value As ObservableCollection(Of SetPatchGridListItem))
                If value IsNot Nothing Then
                    SetProperty(_selectedSetPatchesCollection, value, "SelectedSetPatchesCollection")
                End If
            End Set
        End Property

        Private _thirdPartyAvailableVersions As Dictionary(Of String, List(Of String))
        ''' <summary>
        ''' Rebuilt on each LoadSetPatches run. Maps a third-party product key to "Stay Current"
        ''' followed by every distinct version seen for it. ChangeSetPatchActionVersionAction passes
        ''' the list to the version picker, where index 0 is stored as "-1".
        ''' </summary>
        Public Property ThirdPartyAvailableVersions As Dictionary(Of String, List(Of String))
            Get
                Return _thirdPartyAvailableVersions
            End Get
            Set(ByVal value As Dictionary(Of String, List(Of String)))
                SetProperty(_thirdPartyAvailableVersions, value, "ThirdPartyAvailableVersions")
            End Set
        End Property

        Private _approvalPolicyCollection As ObservableCollection(Of String)
        ''' <summary>
        ''' Display names parallel to _approvalPolicyList; names of policies that require approval
        ''' carry a leading "*".
        ''' </summary>
        Public Property ApprovalPolicyCollection As ObservableCollection(Of String)
            Get
                Return _approvalPolicyCollection
            End Get
            Set(ByVal value As ObservableCollection(Of String))
                SetProperty(_approvalPolicyCollection, value, "ApprovalPolicyCollection")
            End Set
        End Property

        Private _selectedApprovalPolicy As Integer
        ''' <summary>
        ''' Index into both ApprovalPolicyCollection and _approvalPolicyList. Changing it does not
        ''' reload anything until LoadApprovalPolicyPatchesJobCommand runs.
        ''' </summary>
        Public Property SelectedApprovalPolicy As Integer
            Get
                Return _selectedApprovalPolicy
            End Get
            Set(ByVal value As Integer)
                SetProperty(_selectedApprovalPolicy, value, "SelectedApprovalPolicy")
            End Set
        End Property

        Private _optionsVisible As Boolean = False
        Public Property OptionsVisible As Boolean
            Get
                Return _optionsVisible
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_optionsVisible, value, "OptionsVisible")
            End Set
        End Property

        Private _stagingVisible As Boolean = False
        ''' <summary>
        ''' True only when the current policy both requires approval and has a stage delay;
        ''' LoadApprovalPolicyPatchesAction sets it.
        ''' </summary>
        Public Property StagingVisible As Boolean
            Get
                Return _stagingVisible
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_stagingVisible, value, "StagingVisible")
            End Set
        End Property

        Private _approvalEnabled As Boolean
        ''' <summary>
        ''' Set from the user's approve permission during setup and returned by
        ''' HasPatchApprovalPermissions, so it gates every approval, stage, action and version
        ''' command.
        ''' </summary>
        Public Property ApprovalEnabled As Boolean
            Get
                Return _approvalEnabled
            End Get
            Set(ByVal value As Boolean)
                SetProperty(_approvalEnabled, value, "ApprovalEnabled")
            End Set
        End Property

        Private _patchFilterVM As PatchFiltersViewModel
        Public Property PatchFilterVM As PatchFiltersViewModel
            Get
                Return _patchFilterVM
            End Get
            Set(ByVal value As PatchFiltersViewModel)
                SetProperty(_patchFilterVM, value, "PatchFilterVM")
            End Set
        End Property

        ''' <summary>
        ''' Each view model has its own connection factory; LoadSetPatches opens a connection from
        ''' it for the set-patch query.
        ''' </summary>
        Dim _evvaLinConnectionFactory As IEvvaLinConnectionFactory = New EvvaLinConnection.EvvaLinConnectionFactory
        Private ReadOnly Property EvvaLinConnectionFactory As IEvvaLinConnectionFactory
            Get
                Return _evvaLinConnectionFactory
            End Get
        End Property

        ''' <summary>
        ''' Only stores the host callbacks and the factory; no data is loaded here. The host must
        ''' call AfterInitialCreationSetup before the grids or filters are used, because the filter
        ''' lists, the timer and the selection collections are created there.
        ''' </summary>
        Public Sub New(
            ByVal showOverlay As Action,
            ByVal hideObject As Action,
            ByVal updateApprovalAlerts As Action,
            ByVal showLoad As Action,
            ByVal hideLoad As Action,
            ByVal unitOfWorkFactory As IUnitOfWorkFactory)

            _unitOfWorkFactory = unitOfWorkFactory

            ShowOverlayAction = showOverlay
            HideOverlayAction = hideObject
            UpdateApprovalAlertsAction = updateApprovalAlerts
            ShowLoadAction = showLoad
            HideLoadAction = hideLoad

            _initialSetupNeeded = True
        End Sub

        ''' <summary>
        ''' Order matters here. The filter view model must exist before LoadFilterItems reads its
        ''' selected filter. The filter lists must be filled before LoadApprovalPolicyPatchesAction
        ''' builds the grid queries from them.
        ''' </summary>
        Public Sub AfterInitialCreationSetup()
            Try
                If _initialSetupNeeded Then

                    _approvalPolicyQueryable = GetUnitOfWork.ApprovalPolicies.GetAll()

                    PatchFilterVM = New PatchFiltersViewModel(_unitOfWorkFactory, True)
                    AddHandler PatchFilterVM.FilterChanged, AddressOf FilterChanged
                    LoadFilterItems()

                    ' Two queries are concatenated: policies that require approval, sorted by
                    ' name, followed by the others, sorted by name. Example: B (requires), A (does
                    ' not) and C (requires) give the order B, C, A.
                    _approvalPolicyList = (From x In GetUnitOfWork.ApprovalPolicies.GetAll() Where x.RequiresApproval = True Order By x.Name).ToList()
                    _approvalPolicyList = _approvalPolicyList.Concat((From x In GetUnitOfWork.ApprovalPolicies.GetAll() Where x.RequiresApproval = False Order By x.Name).ToList()).ToList()

                    ' A "*" marks the approval-required names, so the example above displays "*B",
                    ' "*C", "A".
                    Dim namecollection As List(Of String) = (From x In _approvalPolicyList Select If(x.RequiresApproval, "*" & x.Name, x.Name)).ToList()

                    ApprovalPolicyCollection = New ObservableCollection(Of String)(namecollection)

                    SelectedDiscoveredPatchesCollection = New ObservableCollection(Of DiscoveredPatchViewModel)
                    SelectedSetPatchesCollection = New ObservableCollection(Of SetPatchGridListItem)

                    ' SelectedApprovalPolicy still holds the Integer default of 0, so this loads
                    ' the first policy in the list, subject to the range and same-ID checks in
                    ' that method.
                    LoadApprovalPolicyPatchesAction(Nothing)

                    If Not g_Permissions.SystemAccess(PermissionsManager.UserPermissions.Can_Patch_Approve) Then
                        ApprovalEnabled = False
                    Else
                        ApprovalEnabled = True
                    End If

                    ' Preselects the first set patch so the single-patch commands and the detail
                    ' view have a target.
                    If SetPatchesCollection IsNot Nothing AndAlso SetPatchesCollection.Count > 0 Then
                        SelectedSetPatch = SetPatchesCollection(0)
                    End If

                    ' AutoReset set to False makes each Start raise exactly one Elapsed event,
                    ' which is what the restart in FilterChanged relies on.
                    _filterTimer = New System.Timers.Timer()
                    _filterTimer.AutoReset = False
                    _filterTimer.Interval = 1000 ' fire only once after 1 second delay
                    AddHandler _filterTimer.Elapsed, AddressOf ApplyFilter

                    ' Inside the Try, so on the exception path the load indicator is not hidden
                    ' here and the error message is shown instead.
                    HideLoadAction.Invoke()

                    _initialSetupNeeded = False
                End If
            Catch ex As Exception
                LogExceptionAndShowMessage("Initializing approvals page", ex, ShowOverlayAction, HideOverlayAction, DialogService)
            End Try
        End Sub

        Private _DialogService As IxbeDor.Services.IDialogService = New IxbeDor.Services.DialogService()
        Public Property DialogService As IxbeDor.Services.IDialogService
            Get
                Return _DialogService
            End Get
            Set(ByVal value As IxbeDor.Services.IDialogService)
                _DialogService = value
            End Set
        End Property

        ''' <summary>
        ''' Rebuilds the filter lists and the policy list, resets the picker to the first entry and
        ''' reloads both grids. The grids still use _currentApprovalPolicy, which this method leaves
        ''' as it was; only LoadApprovalPolicyPatchesAction replaces it.
        ''' </summary>
        Public Sub RefreshAction()
            Try
                LoadFilterItems()

                _approvalPolicyList = (From x In GetUnitOfWork.ApprovalPolicies.GetAll() Where x.RequiresApproval = True Order By x.Name).ToList()
                _approvalPolicyList = _approvalPolicyList.Concat((From x In GetUnitOfWork.ApprovalPolicies.GetAll() Where x.RequiresApproval = False Order By x.Name).ToList()).ToList()

                Dim namecollection As List(Of String) = (From x In _approvalPolicyList Select If(x.RequiresApproval, "*" & x.Name, x.Name)).ToList()

                ApprovalPolicyCollection = New ObservableCollection(Of String)(namecollection)
                If _approvalPolicyList.Count > 0 Then
                    SelectedApprovalPolicy = 0
                End If

                ' The selections are replaced with empty ones because the reloads below build new
                ' row objects for both grids.
                SelectedDiscoveredPatchesCollection = New ObservableCollection(Of DiscoveredPatchViewModel)
                SelectedSetPatchesCollection = New ObservableCollection(Of SetPatchGridListItem)

                LoadDiscoveredPatches()
                LoadSetPatches()

                If SetPatchesCollection IsNot Nothing AndAlso SetPatchesCollection.Count > 0 Then SelectedSetPatch = SetPatchesCollection(0)

                HideLoadAction.Invoke()
            Catch ex As Exception
                LogExceptionAndShowMessage("Refreshing approvals page", ex, ShowOverlayAction, HideOverlayAction, DialogService)
            End Try
        End Sub

        'Refresh discovered patch data command
        Private _refreshDiscoveredPatchData As New RelayCommand(AddressOf RefreshDiscoveredPatchDataAction)
        Public ReadOnly Property RefreshDiscoveredPatchDataCommand As ICommand
            Get
                Return _refreshDiscoveredPatchData
            End Get
        End Property
        ''' <summary>
        ''' Reloads the discovered grid with the filter lists as they currently stand. It does not
        ''' re-read the filter view model, so a caller that changed filters must call
        ''' LoadFilterItems first, as ApplyFilter does.
        ''' </summary>
        Private Sub RefreshDiscoveredPatchDataAction(ByVal prop As Object)
            _approvalPolicyQueryable = GetUnitOfWork.ApprovalPolicies.GetAll()
            LoadDiscoveredPatches()
        End Sub

        'Refresh set patch data command
        Private _refreshSetPatchData As New RelayCommand(AddressOf RefreshSetPatchDataAction)
        Public ReadOnly Property RefreshSetPatchDataCommand As ICommand
            Get
                Return _refreshSetPatchData
            End Get
        End Property
        Private Sub RefreshSetPatchDataAction(ByVal prop As Object)
            _approvalPolicyQueryable = GetUnitOfWork.ApprovalPolicies.GetAll()
            LoadSetPatches()
        End Sub

        Private _loadApprovalPolicyPatches As New RelayCommand(AddressOf LoadApprovalPolicyPatchesAction)
        Public ReadOnly Property LoadApprovalPolicyPatchesJobCommand As ICommand
            Get
                Return _loadApprovalPolicyPatches
            End Get
        End Property

        ''' <summary>
        ''' Bound to policy selection. Policies are compared by ID, so reselecting the policy
        ''' already shown costs no reload. Out-of-range indexes, including -1 for no selection, are
        ''' ignored.
        ''' </summary>
        Private Sub LoadApprovalPolicyPatchesAction(ByVal prop As Object)
            ' Exit if outside range, or this approval has already been loaded.
            If SelectedApprovalPolicy >= 0 AndAlso
                SelectedApprovalPolicy < _approvalPolicyList.Count AndAlso
                _currentApprovalPolicy.ID <> _approvalPolicyList(SelectedApprovalPolicy).ID Then

                ' Assigned before the loads because both grid loaders read its ID.
                _currentApprovalPolicy = _approvalPolicyList(SelectedApprovalPolicy)

                If _currentApprovalPolicy.RequiresApproval And _currentApprovalPolicy.StageDelay Then
                    StagingVisible = True
                Else
                    StagingVisible = False
                End If

                ' Get the active grids.
                LoadDiscoveredPatches()
                LoadSetPatches()
            End If
        End Sub

        'Approve patch command
        Private _approvePatch As New RelayCommand(AddressOf approvePatchAction, AddressOf HasPatchApprovalPermissions)
        Public ReadOnly Property ApprovePatchCommand As ICommand
            Get
                Return _approvePatch
            End Get
        End Property
        ''' <summary>
        ''' Inserts a setting for every selected discovered patch, then reloads both grids, because
        ''' the set-grid query joins on the inserted rows. Finally it tells the host to refresh its
        ''' approval alerts.
        ''' </summary>
        Private Sub approvePatchAction(ByVal prop As Object)
            If (SelectedDiscoveredPatchesCollection IsNot Nothing AndAlso SelectedDiscoveredPatchesCollection.Count > 0) Then
                ChangeApprovalSetting(PatchApprovalSettings.Approve)
                RefreshDiscoveredPatchDataAction(Nothing)
                RefreshSetPatchDataAction(Nothing)
                _updateApprovalAlertsAction.Invoke()
            End If
        End Sub

        'Ignore patch command
        Private _ignorePatch As New RelayCommand(AddressOf IgnorePatchAction, AddressOf HasPatchApprovalPermissions)
        Public ReadOnly Property IgnorePatchCommand As ICommand
            Get
                Return _ignorePatch
            End Get
        End Property
        Private Sub IgnorePatchAction(ByVal prop As Object)
            If (SelectedDiscoveredPatchesCollection IsNot Nothing AndAlso SelectedDiscoveredPatchesCollection.Count > 0) Then
                ChangeApprovalSetting(PatchApprovalSettings.Ignore)
                RefreshDiscoveredPatchDataAction(Nothing)
                RefreshSetPatchDataAction(Nothing)
                _updateApprovalAlertsAction.Invoke()
            End If
        End Sub

        'Remove patch command
        Private _removePatch As New RelayCommand(AddressOf RemovePatchAction, AddressOf HasPatchApprovalPermissions)
        Public ReadOnly Property RemovePatchCommand As ICommand
            Get
                Return _removePatch
            End Get
        End Property
        ''' <summary>
        ''' Also closes the options panel, even when nothing was selected.
        ''' </summary>
        Private Sub RemovePatchAction(ByVal prop As Object)
            If (SelectedDiscoveredPatchesCollection IsNot Nothing AndAlso SelectedDiscoveredPatchesCollection.Count > 0) Then
                ChangeApprovalSetting(PatchApprovalSettings.Remove)
                RefreshDiscoveredPatchDataAction(Nothing)
                RefreshSetPatchDataAction(Nothing)
                _updateApprovalAlertsAction.Invoke()
            End If
            OptionsVisible = False
        End Sub

        'Deny patch command
        Private _denyPatch As New RelayCommand(AddressOf DenyPatchAction, AddressOf HasPatchApprovalPermissions)
        Public ReadOnly Property DenyPatchCommand As ICommand
            Get
                Return _denyPatch
            End Get
        End Property
        ''' <summary>
        ''' Like RemovePatchAction, this hides the options panel even when the selection is empty.
        ''' </summary>
        Private Sub DenyPatchAction(ByVal prop As Object)
            If (SelectedDiscoveredPatchesCollection IsNot Nothing AndAlso SelectedDiscoveredPatchesCollection.Count > 0) Then
                ChangeApprovalSetting(PatchApprovalSettings.Deny)
                RefreshDiscoveredPatchDataAction(Nothing)
                RefreshSetPatchDataAction(Nothing)
                _updateApprovalAlertsAction.Invoke()
            End If
            OptionsVisible = False
        End Sub

        '==========================================================================================================================================================================
        ' SET PATCH COMMANDS

        'Approve patch command
        Private _approveSetPatch As New RelayCommand(AddressOf ApproveSetPatchAction, AddressOf HasPatchApprovalPermissions)
        Public ReadOnly Property ApproveSetPatchCommand As ICommand
            Get
                Return _approveSetPatch
            End Get
        End Property
        ''' <summary>
        ''' The set-grid commands update existing setting rows through ApplySetPatchSetting, which
        ''' asks for confirmation first.
        ''' </summary>
        Private Sub ApproveSetPatchAction(ByVal prop As Object)
            If (SelectedSetPatchesCollection IsNot Nothing AndAlso SelectedSetPatchesCollection.Count > 0) Then
                ApplySetPatchSetting(PatchApprovalSettings.Approve)
            End If
        End Sub

        'Ignore patch command
        Private _ignoreSetPatch As New RelayCommand(AddressOf IgnoreSetPatchAction, AddressOf HasPatchApprovalPermissions)
        Public ReadOnly Property IgnoreSetPatchCommand As ICommand
            Get
                Return _ignoreSetPatch
            End Get
        End Property
        Private Sub IgnoreSetPatchAction(ByVal prop As Object)
            If (SelectedSetPatchesCollection IsNot Nothing AndAlso SelectedSetPatchesCollection.Count > 0) Then
                ApplySetPatchSetting(PatchApprovalSettings.Ignore)
            End If
        End Sub

        'Remove patch command
        Private _removeSetPatch As New RelayCommand(AddressOf RemoveSetPatchAction, AddressOf HasPatchApprovalPermissions)
        Public ReadOnly Property RemoveSetPatchCommand As ICommand
            Get
                Return _removeSetPatch
            End Get
        End Property
        Private Sub RemoveSetPatchAction(ByVal prop As Object)
            If (SelectedSetPatchesCollection IsNot Nothing AndAlso SelectedSetPatchesCollection.Count > 0) Then
                ApplySetPatchSetting(PatchApprovalSettings.Remove)
            End If
        End Sub

        'Deny patch command
        Private _denySetPatch As New RelayCommand(AddressOf DenySetPatchAction, AddressOf HasPatchApprovalPermissions)
        Public ReadOnly Property DenySetPatchCommand As ICommand
            Get
                Return _denySetPatch
            End Get
        End Property
        Private Sub DenySetPatchAction(ByVal prop As Object)
            If (SelectedSetPatchesCollection IsNot Nothing AndAlso SelectedSetPatchesCollection.Count > 0) Then
                ApplySetPatchSetting(PatchApprovalSettings.Deny)
            End If
        End Sub

        'Not set patch command
        Private _notSetSetPatch As New RelayCommand(AddressOf NotSetSetPatchAction, AddressOf HasPatchApprovalPermissions)
        Public ReadOnly Property NotSetSetPatchCommand As ICommand
            Get
                Return _notSetSetPatch
            End Get
        End Property
        ''' <summary>
        ''' Not set deletes the stored rows instead of updating them; see
        ''' ApplySetPatchSettingNotSet.
        ''' </summary>
        Private Sub NotSetSetPatchAction(ByVal prop As Object)
            If (SelectedSetPatchesCollection IsNot Nothing AndAlso SelectedSetPatchesCollection.Count > 0) Then
                ApplySetPatchSettingNotSet()
            End If
        End Sub

        'Open CVSS modal command
        Private _openCVSSModal As New RelayCommand(AddressOf OpenCVSSModalAction)
        Public ReadOnly Property OpenCVSSModalCommand As ICommand
            Get
                Return _openCVSSModal
            End Get
        End Property
        ''' <summary>
        ''' prop is the clicked CVSS cell value. OrElse short-circuits, so "--" opens the modal
        ''' without reaching CDbl; otherwise only positive scores open it (6.1 opens it, 0 does
        ''' not). The patch details come from SelectedDiscoveredPatch, not from prop.
        ''' </summary>
        Private Sub OpenCVSSModalAction(ByVal prop As Object)
            If prop.ToString = "--" OrElse CDbl(prop) > 0 Then
                Dim pvmodel As New CVSSModalViewModel(_unitOfWorkFactory, SelectedDiscoveredPatch.PatchGUID.ToString, SelectedDiscoveredPatch.KBID, SelectedDiscoveredPatch.OS, SelectedDiscoveredPatch.IsThirdParty)
                Dim popup As New CVSSModal(pvmodel)

                ' The overlay stays shown for the modal's lifetime, because ShowDialog blocks
                ' until the modal closes.
                ShowOverlayAction.Invoke()
                popup.ShowDialog()
                HideOverlayAction.Invoke()
            End If
        End Sub

        'Open KBID command
        Private _openKBID As New RelayCommand(AddressOf OpenKBIDAction)
        Public ReadOnly Property OpenKBIDCommand As ICommand
            Get
                Return _openKBID
            End Get
        End Property
        ''' <summary>
        ''' Opens the knowledge-base article page for the first selected discovered patch's KBID
        ''' with the system's default handler.
        ''' </summary>
        Private Sub OpenKBIDAction(ByVal prop As Object)
            System.Diagnostics.Process.Start("http://support.microsoft.com/en-us/kb/" & SelectedDiscoveredPatchesCollection(0).KBID)
        End Sub

        'Open KBID command from set patches
        Private _openKBIDFromSetPatches As New RelayCommand(AddressOf OpenKBIDActionFromSetPatches)
        Public ReadOnly Property OpenKBIDCommandFromSetPatches As ICommand
            Get
                Return _openKBIDFromSetPatches
            End Get
        End Property
        Private Sub OpenKBIDActionFromSetPatches(ByVal prop As Object)
            System.Diagnostics.Process.Start("http://support.microsoft.com/en-us/kb/" & SelectedSetPatch.KBID)
        End Sub

        'Open Bulletin command
        Private _openBulletin As New RelayCommand(AddressOf OpenBulletinAction)
        Public ReadOnly Property OpenBulletinCommand As ICommand
            Get
                Return _openBulletin
            End Get
        End Property
        ''' <summary>
        ''' Same approach as OpenKBIDAction, but builds the security bulletin page from the first
        ''' selected patch's Bulletin field.
        ''' </summary>
        Private Sub OpenBulletinAction(ByVal prop As Object)
            System.Diagnostics.Process.Start("https://technet.microsoft.com/en-us/library/security/" & SelectedDiscoveredPatchesCollection(0).Bulletin)
        End Sub

        'Open CVSS modal command from the set patches grid
        Private _openCVSSModalFromSetPatches As New RelayCommand(AddressOf OpenCVSSModalActionFromSetPatches)
        Public ReadOnly Property OpenCVSSModalCommandFromSetPatches As ICommand
            Get
                Return _openCVSSModalFromSetPatches
            End Get
        End Property
        ''' <summary>
        ''' Same rule as OpenCVSSModalAction, but the view model receives the set patch's HotfixID
        ''' where the discovered variant passes the PatchGUID text.
        ''' </summary>
        Private Sub OpenCVSSModalActionFromSetPatches(ByVal prop As Object)
            If prop.ToString = "--" OrElse CDbl(prop) > 0 Then
                Dim pvmodel As New CVSSModalViewModel(_unitOfWorkFactory, SelectedSetPatch.HotfixID, SelectedSetPatch.KBID, SelectedSetPatch.OS, SelectedSetPatch.IsThirdParty)
                Dim popup As New CVSSModal(pvmodel)
                ShowOverlayAction.Invoke()
                popup.ShowDialog()
                HideOverlayAction.Invoke()
            End If
        End Sub

        'Open approval policy patch modal command
        Private _openApprovalPolicyModal As New RelayCommand(AddressOf OpenApprovalPolicyModalAction)
        Public ReadOnly Property OpenApprovalPolicyModalCommand As ICommand
            Get
                Return _openApprovalPolicyModal
            End Get
        End Property
        ''' <summary>
        ''' Opens the policy view for the selected set patch's product key and OS under the current
        ''' policy. Afterwards it reloads the set grid and reselects the same patch by HotfixID and
        ''' OS, because the reload replaces every row object.
        ''' </summary>
        Private Sub OpenApprovalPolicyModalAction(ByVal prop As Object)
            If (SelectedSetPatch IsNot Nothing) Then
                ShowOverlayAction.Invoke()

                Try
                    Dim pvmodel As New ApprovalPolicyModalViewModel(_unitOfWorkFactory, SelectedSetPatch.LTProductKey, SelectedSetPatch.OS, _currentApprovalPolicy.ID)
                    Dim popup As New ApprovalPolicyModal(pvmodel)
                    popup.ShowDialog()

                    ' The old reference is kept only to match the new rows by HotfixID and OS.
                    ' FirstOrDefault yields Nothing if the patch is no longer listed.
                    Dim tempPatch = SelectedSetPatch
                    RefreshSetPatchDataAction(Nothing)
                    SelectedSetPatch = SetPatchesCollection.Where(Function(x) x.HotfixID = tempPatch.HotfixID And x.OS = tempPatch.OS).FirstOrDefault
                Catch ex As Exception
                    LogExceptionAndShowMessage("Opening approval policy modal", ex, ShowOverlayAction, HideOverlayAction, DialogService)
                End Try

                ' Reached on both success and failure, so the overlay always closes after the
                ' modal.
                HideOverlayAction.Invoke()
            End If
        End Sub

        ''' <summary>
        ''' Any dialog result other than Cancel proceeds. It builds an UPDATE whose WHERE clause ORs
        ''' together (policy, HotFixID, OS) triples. The settings table's HotFixID column holds the
        ''' product key, matching the join in LoadSetPatches.
        ''' </summary>
        Private Sub ApplySetPatchSetting(ByVal setting As PatchApprovalSettings)
            'Show warning modal
            If DialogService.ShowDialog("This change will impact all systems in the patch group where the approval policy is applied.", "Warning", IxbeDor.Services.IDialogService.DialogButtons.OKCancel) <> IxbeDor.Services.IDialogService.DialogResult.Cancel Then
                Try
                    Dim tempPatch = SelectedSetPatch
                    Dim count As Integer = 0
                    ' SetTime uses the "u" format, a sortable yyyy-MM-dd HH:mm:ssZ pattern applied
                    ' to local time. The user name is escaped before it is quoted.
                    Dim insert As String = String.Format("UPDATE PatchApprovalSettings SET Approval = {0}, SetBy = '{1}', SetTime = '{2}' WHERE ", Convert.ToInt32(setting), EscapeSqlValue(g_Permissions.User.Name), DateTime.Now.ToString("u"))
                    Dim sql As String = insert

                    For Each item In SelectedSetPatchesCollection
                        sql &= String.Format("(ApprovalPolicyID={0} AND HotFixID='{1}' AND OS='{2}')OR", _currentApprovalPolicy.ID, EscapeSqlValue(item.LTProductKey), EscapeSqlValue(item.OS))

                        count += 1
                        ' Conditions are batched 250 per statement. Example: with 600 selected
                        ' rows, statements run at the 250th and 500th items, and the remaining 100
                        ' run after the loop.
                        If count = 250 Then
                            objdbCMD.Execute(StripTrailingOr(sql), False)
                            sql = insert
                            count = 0
                        End If

                        ' One audit entry per patch is written inside the loop, so every selected
                        ' item is audited whichever batch carries it. Audit code 171 is shared
                        ' with the discovered-patch and not-set changes.
                        g_Audit.AuditAction(String.Format("Patch '{0}' Approval was set to '{1}' for Approval Policy '{2}'",
                                                      item.PatchTitle.Title,
                                                      GetDescription(setting),
                                                      _currentApprovalPolicy.Name),
                                                      171,
                                                      _currentApprovalPolicy.ID,
                                                      objdbfrm)

                    Next
                    ' Runs the leftover batch. It is skipped when the selection size is an exact
                    ' multiple of 250, since the last batch already ran inside the loop.
                    If count > 0 Then objdbCMD.Execute(StripTrailingOr(sql), False)

                    RefreshSetPatchDataAction(Nothing)
                    SelectedSetPatch = SetPatchesCollection.Where(Function(x) x.HotfixID = tempPatch.HotfixID And x.OS = tempPatch.OS).FirstOrDefault

                Catch ex As Exception
                    DialogService.ShowDialog("Error saving approval setting change: " & ex.Message)
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Deletes the stored settings for the selection and lowers each patch's
        ''' ApprovalPolicyCount by one, mirroring the increment in ChangeApprovalSetting. Both
        ''' statements run for each batch of 250.
        ''' </summary>
        Private Sub ApplySetPatchSettingNotSet()
            'Show warning modal
            If DialogService.ShowDialog("This change will impact all systems in the patch group where the approval policy is applied.", "Warning", IxbeDor.Services.IDialogService.DialogButtons.OKCancel) <> IxbeDor.Services.IDialogService.DialogResult.Cancel Then
                Try
                    Dim count As Integer = 0
                    Dim delete As String = "DELETE FROM PatchApprovalSettings WHERE "
                    Dim updateRule As String = "UPDATE HotfixData SET ApprovalPolicyCount = ApprovalPolicyCount - 1 WHERE "
                    Dim sql As String = delete
                    Dim sqlUpdateCounts As String = updateRule

                    For Each item In SelectedSetPatchesCollection
                        sql &= String.Format("(ApprovalPolicyID={0} AND HotFixID='{1}' AND OS='{2}')OR", _currentApprovalPolicy.ID, EscapeSqlValue(item.LTProductKey), EscapeSqlValue(item.OS))
                        ' HotfixData rows are matched by LTProductKey and OS, the same pair that
                        ' the settings rows store as HotFixID and OS.
                        sqlUpdateCounts &= String.Format("(LTProductKey='{0}' AND OS='{1}')OR", EscapeSqlValue(item.LTProductKey), EscapeSqlValue(item.OS))
                        count += 1
                        If count = 250 Then
                            objdbCMD.Execute(StripTrailingOr(sql), False)
                            objdbCMD.Execute(StripTrailingOr(sqlUpdateCounts), False)
                            sql = delete
                            sqlUpdateCounts = updateRule
                            count = 0
                        End If

                        g_Audit.AuditAction(String.Format("Patch '{0}' Approval was set to '{1}' for Approval Policy '{2}'",
                                                              item.PatchTitle.Title,
                                                              GetDescription(PatchApprovalSettings.NotSet),
                                                              _currentApprovalPolicy.Name),
                                                              171,
                                                              _currentApprovalPolicy.ID,
                                                              objdbfrm)

                    Next

                    If count > 0 Then
                        objdbCMD.Execute(StripTrailingOr(sql), False)
                        objdbCMD.Execute(StripTrailingOr(sqlUpdateCounts), False)
                    End If

                    ' The set grid is reloaded and its first row selected, because the deleted
                    ' patches no longer appear there. The discovered grid is reloaded as well,
                    ' since the same patches changed state for this policy.
                    RefreshSetPatchDataAction(Nothing)

                    If SetPatchesCollection.Count > 0 Then SelectedSetPatch = SetPatchesCollection(0)

                    RefreshDiscoveredPatchDataAction(Nothing)
                Catch ex As Exception
                    DialogService.ShowDialog("Error saving approval setting change: " & ex.Message)
                End Try
            End If
        End Sub

        'Change set patch action version command
        Private _changeSetPatchActionVersion As New RelayCommand(AddressOf ChangeSetPatchActionVersionAction, AddressOf HasPatchApprovalPermissions)
        Public ReadOnly Property ChangeSetPatchActionVersionCommand As ICommand
            Get
                Return _changeSetPatchActionVersion
            End Get
        End Property
        ''' <summary>
        ''' A prop of 1 marks a third-party set patch and supplies its available versions to the
        ''' picker; otherwise the picker opens with its default values. After confirmation, the
        ''' setting row is loaded, changed and committed through a single unit of work.
        ''' </summary>
        Private Sub ChangeSetPatchActionVersionAction(ByVal prop As Object)
            Dim setVM As SelectPatchActionVersionModalViewModel
            If Convert.ToInt32(prop) = 1 Then ' The set patch is third party.
                setVM = New SelectPatchActionVersionModalViewModel(ThirdPartyAvailableVersions(SelectedSetPatch.LTProductKey))
            Else
                setVM = New SelectPatchActionVersionModalViewModel()
            End If

            Dim setModal As New SelectPatchActionVersionModal(setVM)

            ShowOverlayAction.Invoke()
            setModal.ShowDialog()
            HideOverlayAction.Invoke()

            ' A SelectedValue of -1 means nothing was picked; a cancelled dialog is ignored as
            ' well.
            If (setVM.DialogResult = True AndAlso setVM.SelectedValue <> -1) Then
                'Set the patch action
                Dim sp As SetPatchGridListItem = SelectedSetPatch

                Dim unitOfWork As IUnitOfWork = GetUnitOfWork()
                ' FirstOrDefault returns Nothing when no row matches. A patch shown in the set
                ' grid normally has a row, because that grid is built by joining on these rows.
                Dim patchApprovalSetting As PatchApprovalSetting = unitOfWork.
                    PatchApprovalSettings.
                    GetAll().
                    Where(Function(x) x.ApprovalPolicyID = SelectedSetPatch.ApprovalPolicyID And x.HotFixID = SelectedSetPatch.LTProductKey And x.OS = SelectedSetPatch.OS).
                    FirstOrDefault()

                ' VersionFlag decides whether the picked index is a version or an action.
                If (setVM.VersionFlag) Then
                    Dim action As String = setVM.ValueCollection(setVM.SelectedValue)
                    ' Index 0 is "Stay Current" in the list built by LoadSetPatches and is stored
                    ' as "-1", which LoadSetPatches maps back to "Stay Current". Example: with the
                    ' list "Stay Current", "1.2", "1.10", index 2 stores "1.10".
                    patchApprovalSetting.Version = If(setVM.SelectedValue = 0, "-1", action)
                    g_Audit.AuditAction("Patch " & sp.PatchTitle.Title & " Version was set to " & action,
                                                              173,
                                                              _currentApprovalPolicy.ID,
                                                              objdbfrm)
                Else
                    ' The action is stored as its integer index and displayed through the
                    ' ThirdPartyAction description.
                    patchApprovalSetting.Action = setVM.SelectedValue
                    g_Audit.AuditAction("Patch " & sp.PatchTitle.Title & " Action was set to " & GetDescription(CType(patchApprovalSetting.Action, ThirdPartyAction)),
                                                              172,
                                                              _currentApprovalPolicy.ID,
                                                              objdbfrm)
                End If
                unitOfWork.PatchApprovalSettings.Update(patchApprovalSetting)
                unitOfWork.CommitChanges()

                RefreshSetPatchDataAction(Nothing)
                SelectedSetPatch = SetPatchesCollection.Where(Function(x) x.HotfixID = sp.HotfixID And x.OS = sp.OS).FirstOrDefault
            End If
        End Sub

        'Change set patch stage command
        Private _changeSetPatchStage As New RelayCommand(AddressOf ChangeSetPatchStageAction, AddressOf HasPatchApprovalPermissions)
        Public ReadOnly Property ChangeSetPatchStageCommand As ICommand
            Get
                Return _changeSetPatchStage
            End Get
        End Property
        Private Sub ChangeSetPatchStageAction(ByVal prop As Object)
            ' Enum.Parse turns the row's Stage text back into a PatchingStages member to preselect
            ' in the modal. It succeeds only when that text is a member name.
            Dim selectedStageFromDB As Integer = CType([Enum].Parse(GetType(PatchingStages), _selectedSetPatch.Stage), PatchingStages)
            Dim stageDVM = New SelectPatchStageModalViewModel(selectedStageFromDB, True)
            Dim stageModal As New SelectPatchStageModal(stageDVM)

            ShowOverlayAction.Invoke()
            stageModal.ShowDialog()
            HideOverlayAction.Invoke()

            If (stageDVM.DialogResult = True AndAlso stageDVM.SelectedPatchStage <> -1) Then
                'Set the patch stage
                Dim sp As SetPatchGridListItem = SelectedSetPatch

                Dim unitOfWork As IUnitOfWork = GetUnitOfWork()
                Dim patchApprovalSetting As PatchApprovalSetting = unitOfWork.
                    PatchApprovalSettings.
                    GetAll().
                    Where(Function(x) x.ApprovalPolicyID = _currentApprovalPolicy.ID And x.HotFixID = SelectedSetPatch.LTProductKey And x.OS = SelectedSetPatch.OS).
                    FirstOrDefault()
                ' The new stage is written to the current policy's setting row and the grid is
                ' reloaded; the audit entry is written after the reselection.
                patchApprovalSetting.Stage = stageDVM.SelectedPatchStage
                unitOfWork.PatchApprovalSettings.Update(patchApprovalSetting)
                unitOfWork.CommitChanges()

                RefreshSetPatchDataAction(Nothing)
                SelectedSetPatch = SetPatchesCollection.Where(Function(x) x.HotfixID = sp.HotfixID And x.OS = sp.OS).FirstOrDefault
                g_Audit.AuditAction("Patch " & sp.PatchTitle.Title & " Stage was set to " & GetDescription(CType(stageDVM.SelectedPatchStage, PatchingStages)),
                          174,
                          _currentApprovalPolicy.ID,
                          objdbfrm)
            End If
        End Sub

        Public Sub StoreColumnAction(ByVal sender As Object, ByVal e As MouseButtonEventArgs)

        End Sub

        Private _openDocumentationLinkCommand As ICommand = New RelayCommand(AddressOf OpenDocumentationLinkAction)
        Public ReadOnly Property OpenDocumentationLinkCommand As ICommand
            Get
                Return _openDocumentationLinkCommand
            End Get
        End Property
        ''' <summary>
        ''' Only string parameters are opened; a failure is logged without showing a dialog.
        ''' </summary>
        Private Sub OpenDocumentationLinkAction(ByVal param As Object)
            Try
                If TypeOf (param) Is String Then
                    System.Diagnostics.Process.Start(DirectCast(param, String))
                End If
            Catch ex As Exception
                LogEvent("Error: The patchmanager failed to navigate to the desired documentaiton URL. Ex. Message: " & ex.Message)
            End Try
        End Sub

        ''' <summary>
        ''' Rebuilds all six filter lists from the selected filter. A category whose items are all
        ''' selected is left out, because choosing everything is the same as no condition.
        ''' Categories 2 and 3 are always read item by item. With no selected filter, every list
        ''' stays empty and both grids are unfiltered.
        ''' </summary>
        Private Sub LoadFilterItems()

            _severityItems = New List(Of String)
            _cvssItems = New List(Of Integer)
            _osItems = New List(Of String)
            _approvalItems = New List(Of Integer)
            _categoryItems = New List(Of String)
            _manufacturerItems = New List(Of String)

            Dim catIDs As New List(Of Integer)
            If PatchFilterVM.SelectedFilter IsNot Nothing Then
                For Each cat In PatchFilterVM.SelectedFilter.FilterCategories
                    ' Example: if every option of category 5 is selected, 5 joins catIDs, its
                    ' options are skipped below, and _categoryItems stays empty.
                    If (cat.CategoryID <> 3 AndAlso cat.CategoryID <> 2 AndAlso cat.AllItemsSelected) Then
                        catIDs.Add(cat.CategoryID)
                    End If
                Next
            End If

            If PatchFilterVM.SelectedFilter IsNot Nothing Then
                For Each fo In PatchFilterVM.SelectedFilter.FilterOptions.Where(Function(f) Not catIDs.Contains(f.CategoryID))
                    If fo.IsSelected Then
                        ' Categories 7, 8 and 4 contribute option Values, with 8 and 4 converted
                        ' to integers. Categories 2, 3, 5 and 6 contribute option Names, and 2 and
                        ' 3 both feed the OS list.
                        Select Case fo.CategoryID
                            Case 7
                                _severityItems.Add(fo.Value)
                            Case 8
                                _cvssItems.Add(CInt(fo.Value))
                            Case 3
                                _osItems.Add(fo.Name)
                            Case 2
                                _osItems.Add(fo.Name)
                            Case 4
                                _approvalItems.Add(CInt(fo.Value))
                            Case 5
                                _categoryItems.Add(fo.Name)
                            Case 6
                                _manufacturerItems.Add(fo.Name)
                        End Select
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Restarting the one-shot timer on every change debounces edits. Changes at 0.0, 0.4 and
        ''' 0.9 seconds produce a single ApplyFilter at about 1.9 seconds.
        ''' </summary>
        Private Sub FilterChanged(ByVal currentFilter As PatchUserFilterViewModel)
            _filterTimer.Stop()
            _filterTimer.Start()
        End Sub

        ''' <summary>
        ''' System.Timers.Timer raises Elapsed on a thread-pool thread, not the UI thread, so
        ''' the work is marshalled to the UI thread.
        ''' </summary>
        Private Sub ApplyFilter(ByVal sender As Object, ByVal e As ElapsedEventArgs)
            ' Dispatcher.Invoke blocks the timer thread until the reload finishes on the UI
            ' thread. The filter lists are rebuilt first so both grid reloads read the new values.
            System.Windows.Application.Current.Dispatcher.Invoke(Sub()
                                                                      LoadFilterItems()
                                                                      RefreshDiscoveredPatchDataAction(Nothing)
                                                                      RefreshSetPatchDataAction(Nothing)
                                                                  End Sub)

        End Sub

        ''' <summary>
        ''' Builds a criteria tree rather than SQL. The tree holds a mandatory policy-ID equality
        ''' plus, for each filter list, an equality for a single value or an OR group for several,
        ''' all combined with AND. The approval-setting list is not used here; only the set grid
        ''' filters on it.
        ''' </summary>
        Private Sub LoadDiscoveredPatches()

            'LOAD DISCOVERED PATCHES GRID

            Try
                Dim approvalCriteria As EvvaLinCriteria = Nothing
                Dim severityCriteria As EvvaLinCriteria = Nothing
                Dim cvssCriteria As EvvaLinCriteria = Nothing
                Dim osCriteria As EvvaLinCriteria = Nothing
                Dim categoryCriteria As EvvaLinCriteria = Nothing
                Dim manufacturerCriteria As EvvaLinCriteria = Nothing

                ' A Nothing policy becomes ID 0 in this criterion.
                approvalCriteria = EvvaLinCriteria.CreateCriteriaEquals("`approvalpolicies`.`ID`", If(_currentApprovalPolicy Is Nothing, 0, _currentApprovalPolicy.ID).ToString)

                If (_severityItems.Count = 1) Then
                    severityCriteria = EvvaLinCriteria.CreateCriteriaEquals("`PatchData`.`Severity`", _severityItems(0))
                ElseIf (_severityItems.Count > 1) Then
                    severityCriteria = EvvaLinCriteria.CreateCriteriaCriteriaOr()
                    For Each sev In _severityItems
                        severityCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`PatchData`.`Severity`", sev))
                    Next
                End If

                ' CVSS buckets: 0 is below 4.0, 1 is from 4.0 up to but not including 7.0, and 2
                ' is 7.0 and above. Example: bucket 1 alone gives CVSS >= 4.0 AND CVSS < 7.0.
                If (_cvssItems.Count = 1) Then
                    Select Case _cvssItems(0)
                        Case 0
                            cvssCriteria = EvvaLinCriteria.CreateCriteriaLessThan("`PatchData`.`CVSS`", "4.0")
                        Case 1
                            cvssCriteria = EvvaLinCriteria.CreateCriteriaCriteriaAnd()
                            cvssCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaGreaterThanEqual("`PatchData`.`CVSS`", "4.0"))
                            cvssCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaLessThan("`PatchData`.`CVSS`", "7.0"))
                        Case 2
                            cvssCriteria = EvvaLinCriteria.CreateCriteriaGreaterThanEqual("`PatchData`.`CVSS`", "7.0")
                    End Select
                ElseIf (_cvssItems.Count > 1) Then
                    cvssCriteria = EvvaLinCriteria.CreateCriteriaCriteriaOr()

                    ' Each selected bucket adds one branch to the OR group. With buckets 0 and 2,
                    ' a patch passes when CVSS < 4.0 or CVSS >= 7.0. VB converts the string Case
                    ' labels to compare them with the Integer items.
                    For Each cvss In _cvssItems
                        Select Case cvss
                            Case "0"
                                cvssCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaLessThan("`PatchData`.`CVSS`", "4.0"))
                            Case "1"
                                Dim innerCriteria As EvvaLinCriteria = EvvaLinCriteria.CreateCriteriaCriteriaAnd()
                                innerCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaGreaterThanEqual("`PatchData`.`CVSS`", "4.0"))
                                innerCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaLessThan("`PatchData`.`CVSS`", "7.0"))
                                cvssCriteria.AddGroupOperationValue(innerCriteria)
                            Case "2"
                                cvssCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaGreaterThanEqual("`PatchData`.`CVSS`", "7.0"))
                        End Select
                    Next
                End If


                If (_osItems.Count = 1) Then
                    osCriteria = EvvaLinCriteria.CreateCriteriaEquals("`PatchData`.`OS`", _osItems(0))
                ElseIf (_osItems.Count > 1) Then
                    osCriteria = EvvaLinCriteria.CreateCriteriaCriteriaOr()
                    For Each os In _osItems
                        osCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`PatchData`.`OS`", os))
                    Next
                End If

                If (_categoryItems.Count = 1) Then
                    categoryCriteria = EvvaLinCriteria.CreateCriteriaEquals("`PatchData`.`CategoryName`", _categoryItems(0))
                ElseIf (_categoryItems.Count > 1) Then
                    categoryCriteria = EvvaLinCriteria.CreateCriteriaCriteriaOr()
                    For Each Cat In _categoryItems
                        categoryCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`PatchData`.`CategoryName`", Cat))
                    Next
                End If

                If (_manufacturerItems.Count = 1) Then
                    manufacturerCriteria = EvvaLinCriteria.CreateCriteriaEquals("`PatchData`.`Manufacturer`", _manufacturerItems(0))
                ElseIf (_manufacturerItems.Count > 1) Then
                    manufacturerCriteria = EvvaLinCriteria.CreateCriteriaCriteriaOr()
                    For Each Man In _manufacturerItems
                        manufacturerCriteria.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`PatchData`.`Manufacturer`", Man))
                    Next
                End If

                ' Unused criteria stay Nothing and are dropped before the AND group is built, so a
                ' run with no filters is just the policy condition.
                Dim parentCriteria As EvvaLinCriteria = EvvaLinCriteria.CreateCriteriaCriteriaAnd(
                    {approvalCriteria,
                    severityCriteria,
                    cvssCriteria,
                    osCriteria,
                    categoryCriteria,
                    manufacturerCriteria} _
                    .Where(Function(x) Not (x Is Nothing)) _
                    .ToArray)

                ' The list source gets its own unit of work and queries with the tree; the
                ' notification makes bindings fetch a new wrapper.
                _discoveredPatchesCollection = New DiscoveredPatchesListSource(GetUnitOfWork(), parentCriteria)

                NotifyPropertyChanged("DiscoveredPatchesCollection")
            Catch ex As Exception
                LogExceptionAndShowMessage("Loading discovered patches", ex, ShowOverlayAction, HideOverlayAction, DialogService)
            End Try
        End Sub

        ''' <summary>
        ''' Reads the set grid with one SQL query. The query joins the settings to patch data on
        ''' product key and OS, and to the policy, and is filtered to the current policy and the
        ''' filter lists. Third-party rows are collapsed to one per product, and
        ''' ThirdPartyAvailableVersions is refreshed as a side effect.
        ''' </summary>
        Private Sub LoadSetPatches()
            'LOAD SET PATCHES GRID
            Try
                Dim sb As New StringBuilder()

                sb.Append("SELECT DISTINCT " &
                          "    `approvalpolicies`.`ID`               AS `ApprovalPolicyID`," &
                          "    `approvalpolicies`.`RequiresApproval` AS `RequiresApproval`," &
                          "    `approvalpolicies`.`StageDelay`       AS `StageDelay`," &
                          "    `hotfixdata`.`HotFixID`               AS `HotfixID`," &
                          "    `hotfixdata`.`IsThirdParty`           AS `IsThirdParty`," &
                          "    `hotfixdata`.`Manufacturer`           AS `Manufacturer`," &
                          "    `hotfixdata`.`kbID`                   AS `KBID`," &
                          "    `hotfixdata`.`Bulletin`               AS `Bulletin`," &
                          "    `hotfixdata`.`Title`                  AS `Title`," &
                          "    `hotfixdata`.`Description`            AS `Description`," &
                          "    `hotfixdata`.`OS`                     AS `OS`," &
                          "    `hotfixdata`.`CategoryName`           AS `Category`," &
                          "    `hotfixdata`.`Severity`               AS `Severity`," &
                          "    `hotfixdata`.`CVSS`                   AS `CVSS`," &
                          "    `hotfixdata`.`Date_Added`             AS `DateAdded`," &
                          "    `patchapprovalsettings`.`Approval`    AS `ApprovalSetting`," &
                          "    `patchapprovalsettings`.`Action`      AS `Action`," &
                          "    `hotfixdata`.`Version`                AS `Version`," &
                          "    `patchapprovalsettings`.`Version`     AS `ApprovalVersion`," &
                          "    `patchapprovalsettings`.`Setby`       AS `SetBy`," &
                          "    `patchapprovalsettings`.`SetTime`     AS `SetTime`," &
                          "    `hotfixdata`.`ApprovalPolicyCount`    AS `ApprovalPoliciesCount`," &
                          "    `patchapprovalsettings`.`Stage`       AS `Stage`," &
                          "    `hotfixdata`.`LTProductKey`           AS `LTProductKey`," &
                          "    IF((`hotfixdata`.`CVSS` > 6.9),2,IF((`hotfixdata`.`CVSS` > 3.9),1,0)) AS `CVSSCategory` " &
                          " FROM ((`patchapprovalsettings` " &
                          "     JOIN `hotfixdata` " &
                          "       ON (((`patchapprovalsettings`.`HotFixID` = `hotfixdata`.`LTProductKey`) " &
                          "            AND (`patchapprovalsettings`.`OS` = `hotfixdata`.`OS`)))) " &
                          "    JOIN `approvalpolicies` " &
                          "      ON ((`patchapprovalsettings`.`ApprovalPolicyID` = `approvalpolicies`.`ID`)))")

                ' The policy ID is an Integer, so it is formatted directly. String filter values
                ' pass through EscapeSqlValue and are quoted inside the IN lists.
                sb.Append(String.Format(" WHERE (ApprovalPolicyID = {0}) ", _currentApprovalPolicy.ID))
                If (_severityItems.Count > 0) Then sb.Append(String.Format(" AND (`hotfixdata`.`Severity` IN ({0}))", String.Join(",", _severityItems.Select(Function(wrap) String.Format("'{0}'", EscapeSqlValue(wrap))))))
                If (_osItems.Count > 0) Then sb.Append(String.Format(" AND (`hotfixdata`.`OS` IN ({0}))", String.Join(",", _osItems.Select(Function(wrap) String.Format("'{0}'", EscapeSqlValue(wrap))))))
                If (_approvalItems.Count > 0) Then sb.Append(String.Format(" AND (`patchapprovalsettings`.`Approval` IN ({0}))", String.Join(",", _approvalItems.Select(Function(wrap) String.Format("'{0}'", wrap)))))
                If (_categoryItems.Count > 0) Then sb.Append(String.Format(" AND (`hotfixdata`.`CategoryName` IN ({0}))", String.Join(",", _categoryItems.Select(Function(wrap) String.Format("'{0}'", EscapeSqlValue(wrap))))))
                If (_manufacturerItems.Count > 0) Then sb.Append(String.Format(" AND (`hotfixdata`.`Manufacturer` IN ({0}))", String.Join(",", _manufacturerItems.Select(Function(wrap) String.Format("'{0}'", EscapeSqlValue(wrap))))))
                ' CVSS is filtered through HAVING on the computed CVSSCategory alias. The SQL
                ' buckets use > 6.9 and > 3.9, so a CVSS of 7.0 falls in bucket 2, 4.0 in bucket
                ' 1, and 3.9 in bucket 0.
                If (_cvssItems.Count > 0) Then sb.Append(String.Format(" HAVING (`CVSSCategory` IN ({0}))", String.Join(",", _cvssItems.Select(Function(wrap) String.Format("'{0}'", wrap)))))

                sb.Append(";")

                Dim tempPatchesList As New List(Of SetPatchGridListItem)
                Dim thirdPartyList As New Dictionary(Of KeyValuePair(Of Integer, String), SetPatchGridListItem)
                ' Reset before the query so the version map never mixes results from different
                ' runs, even when the result is empty.
                ThirdPartyAvailableVersions = New Dictionary(Of String, List(Of String))
                Dim thirdParty As Boolean
                Dim evvalinConnection As IEvvaLinConnection = EvvaLinConnectionFactory.CreateConnection(objConfig)
                Using evvalinConnection
                    Dim query As New EvvaLin.Interfaces.ParameterizedQuery3()
                    query.Query = sb.ToString()
                    ' Timeout in seconds, taken from the LTLongQueryTimeout setting. An unparsable
                    ' value or one below 1 falls back to 15. Example: "60" gives 60, while "0" or
                    ' "abc" give 15.
                    If Not Integer.TryParse(objConfig.Prop("LTLongQueryTimeout", ""), query.Timeout) OrElse query.Timeout < 1 Then
                        query.Timeout = 15
                    End If

                    Using dsPatches As DataSet = evvalinConnection.ExecuteQuery(query)

                        ' On an empty result the grid gets an empty list. Exit Sub leaves through
                        ' both Using blocks, which dispose the data set and the connection.
                        If Not SqlHelper.IsDataSetPopulated(dsPatches) Then
                            SetPatchesCollection = New ObservableCollection(Of SetPatchGridListItem)(tempPatchesList)
                            Exit Sub
                        End If

                        ' Column positions are looked up once by alias rather than once per row.
                        Dim colIdxIsThirdParty As Integer = dsPatches.Tables(0).Columns.IndexOf("IsThirdParty")
                        Dim colIdxApprovalPolicyID As Integer = dsPatches.Tables(0).Columns.IndexOf("ApprovalPolicyID")
                        Dim colIdxLTProductKey As Integer = dsPatches.Tables(0).Columns.IndexOf("LTProductKey")
                        Dim colIdxVersion As Integer = dsPatches.Tables(0).Columns.IndexOf("Version")
                        Dim colIdxRequiresApproval As Integer = dsPatches.Tables(0).Columns.IndexOf("RequiresApproval")
                        Dim colIdxHotfixID As Integer = dsPatches.Tables(0).Columns.IndexOf("HotfixID")
                        Dim colIdxManufac As Integer = dsPatches.Tables(0).Columns.IndexOf("Manufacturer")
                        Dim colIdxKBID As Integer = dsPatches.Tables(0).Columns.IndexOf("KBID")
                        Dim colIdxBulletin As Integer = dsPatches.Tables(0).Columns.IndexOf("Bulletin")
                        Dim colIdxTitle As Integer = dsPatches.Tables(0).Columns.IndexOf("Title")
                        Dim colIdxDescription As Integer = dsPatches.Tables(0).Columns.IndexOf("Description")
                        Dim colIdxSetBy As Integer = dsPatches.Tables(0).Columns.IndexOf("Setby")
                        Dim colIdxSetTime As Integer = dsPatches.Tables(0).Columns.IndexOf("SetTime")
                        Dim colIdxOS As Integer = dsPatches.Tables(0).Columns.IndexOf("OS")
                        Dim colIdxCategory As Integer = dsPatches.Tables(0).Columns.IndexOf("Category")
                        Dim colIdxSeverity As Integer = dsPatches.Tables(0).Columns.IndexOf("Severity")
                        Dim colIdxCvss As Integer = dsPatches.Tables(0).Columns.IndexOf("CVSS")
                        Dim colIdxDateAdded As Integer = dsPatches.Tables(0).Columns.IndexOf("DateAdded")
                        Dim colIdxApprovalSetting As Integer = dsPatches.Tables(0).Columns.IndexOf("ApprovalSetting")
                        Dim colIdxAction As Integer = dsPatches.Tables(0).Columns.IndexOf("Action")
                        Dim colIdxApprovalVersion As Integer = dsPatches.Tables(0).Columns.IndexOf("ApprovalVersion")
                        Dim colIdxApprovalPoliciesCount As Integer = dsPatches.Tables(0).Columns.IndexOf("ApprovalPoliciesCount")
                        Dim colIdxStageDelay As Integer = dsPatches.Tables(0).Columns.IndexOf("StageDelay")
                        Dim colIdxStage As Integer = dsPatches.Tables(0).Columns.IndexOf("Stage")

                        For Each dr As DataRow In dsPatches.Tables(0).Rows
                            Dim c As New SetPatchGridListItem()
                            thirdParty = False
                            ' Third-party rows are merged per (policy, product key) pair: the
                            ' first row becomes the grid item, and later rows only add versions.
                            If dr(colIdxIsThirdParty).ToString = "1" Then
                                'This is a 3rd party patch
                                If thirdPartyList.ContainsKey(New KeyValuePair(Of Integer, String)(Convert.ToInt32(dr(colIdxApprovalPolicyID)), dr(colIdxLTProductKey).ToString)) Then
                                    ' A later row for a known pair. A version already in the list
                                    ' is skipped outright.
                                    Dim thirdPartyAPVersionList As List(Of String) = ThirdPartyAvailableVersions(dr(colIdxLTProductKey).ToString)
                                    If thirdPartyAPVersionList.Contains(dr(colIdxVersion).ToString) Then
                                        'Similar patch for this policy exists already
                                        Continue For
                                    End If
                                    'Patch already exists, add version to version list and update current version
                                    thirdPartyAPVersionList.Add(dr(colIdxVersion).ToString)

                                    ' System.Version compares numerically component by component,
                                    ' so 1.10 is greater than 1.9. The stored item's
                                    ' CurrentVersion becomes the highest version seen. A version
                                    ' string that is not dotted numbers makes the constructor
                                    ' throw, which sends the load to the catch below.
                                    If New Version(thirdPartyList(New KeyValuePair(Of Integer, String)(dr(colIdxApprovalPolicyID), dr(colIdxLTProductKey).ToString)).CurrentVersion) < New Version(dr(colIdxVersion).ToString) Then
                                        thirdPartyList(New KeyValuePair(Of Integer, String)(Convert.ToInt32(dr(colIdxApprovalPolicyID)), dr(colIdxLTProductKey).ToString)).CurrentVersion = dr(colIdxVersion).ToString
                                    End If

                                    Continue For
                                End If
                                ' First row for a product: its version list starts with "Stay
                                ' Current", so picker index 0 always means that choice.
                                If Not ThirdPartyAvailableVersions.ContainsKey(dr(colIdxLTProductKey).ToString) Then
                                    'Patch has been discovered. Add to list and ele.
                                    ThirdPartyAvailableVersions.Add(dr(colIdxLTProductKey).ToString, New List(Of String) From {"Stay Current", dr(colIdxVersion).ToString})
                                ElseIf Not ThirdPartyAvailableVersions(dr(colIdxLTProductKey).ToString).Contains(dr(colIdxVersion).ToString) Then
                                    ThirdPartyAvailableVersions(dr(colIdxLTProductKey).ToString).Add(dr(colIdxVersion).ToString)
                                End If
                                thirdParty = True
                            End If

                            c.ApprovalPolicyID = Convert.ToInt32(dr(colIdxApprovalPolicyID))
                            c.RequiresApproval = Convert.ToBoolean(dr(colIdxRequiresApproval))
                            c.HotfixID = dr(colIdxHotfixID).ToString()
                            c.IsThirdParty = Convert.ToBoolean(dr(colIdxIsThirdParty))
                            c.LTProductKey = dr(colIdxLTProductKey).ToString
                            c.Manufacturer = dr(colIdxManufac).ToString
                            c.KBID = dr(colIdxKBID).ToString
                            ' An empty bulletin is displayed as "-".
                            c.Bulletin = If(dr(colIdxBulletin).ToString = "", "-", dr(colIdxBulletin).ToString)
                            c.PatchTitle = New PatchTitleItem
                            c.PatchTitle.Title = dr(colIdxTitle).ToString
                            c.PatchTitle.Description = dr(colIdxDescription).ToString
                            c.PatchSet = New PatchSetItem
                            c.PatchSet.SetBy = dr(colIdxSetBy).ToString
                            c.PatchSet.SetTime = Convert.ToDateTime(dr(colIdxSetTime))
                            c.OS = dr(colIdxOS).ToString
                            c.Category = dr(colIdxCategory).ToString
                            c.Severity = dr(colIdxSeverity).ToString
                            c.DateAdded = Convert.ToDateTime(dr(colIdxDateAdded))
                            ' Parsed with en-US rules so a decimal point reads correctly under any
                            ' machine culture. If parsing fails, TryParse sets CVSS to 0.
                            Double.TryParse(dr(colIdxCvss).ToString, Globalization.NumberStyles.Number, System.Globalization.CultureInfo.GetCultureInfo("en-US"), c.CVSS)
                            c.ApprovalSetting = GetDescription(CType(dr(colIdxApprovalSetting), PatchApprovalSettings))

                            ' For third-party rows, approval 2 shows the description of the stored
                            ' action, 3 shows "Uninstall", and other settings show no action. An
                            ' empty or "-1" approval version is displayed as "Stay Current".
                            If (c.IsThirdParty) Then
                                Select Case dr(colIdxApprovalSetting).ToString
                                    Case "2"    'Install
                                        c.Action = GetDescription(CType(dr(colIdxAction), ThirdPartyAction))
                                    Case "3"    'Uninstall
                                        c.Action = "Uninstall"
                                    Case Else
                                        c.Action = ""
                                End Select
                                If String.IsNullOrEmpty(dr(colIdxApprovalVersion).ToString) OrElse
                                    dr(colIdxApprovalVersion).ToString = "-1" Then
                                    c.Version = "Stay Current"
                                Else
                                    c.Version = dr(colIdxApprovalVersion).ToString
                                End If
                                c.CurrentVersion = dr(colIdxVersion).ToString
                            Else
                                ' Rows that are not third-party get fixed action text and no
                                ' version values.
                                Select Case dr(colIdxApprovalSetting).ToString
                                    Case "2"    'Install
                                        c.Action = "Install"
                                    Case "3"    'Uninstall
                                        c.Action = "Uninstall"
                                    Case Else
                                        c.Action = ""
                                End Select
                                c.Version = ""
                                c.CurrentVersion = ""
                            End If

                            ' The displayed count is one less than the stored ApprovalPolicyCount,
                            ' which ChangeApprovalSetting raised when this policy's own row was
                            ' inserted. Example: 3 displays "2", while 0 stays "0".
                            If CInt(dr(colIdxApprovalPoliciesCount)) > 0 Then
                                c.PoliciesCount = (Convert.ToInt32(dr(colIdxApprovalPoliciesCount)) - 1).ToString
                            Else
                                c.PoliciesCount = dr(colIdxApprovalPoliciesCount).ToString
                            End If

                            'If approval-required policy with staging
                            If (Convert.ToBoolean(dr(colIdxRequiresApproval)) AndAlso Convert.ToBoolean(dr(colIdxStageDelay))) Then
                                ' For staged approval policies, approvals 2 and 3 show the stored
                                ' stage and other settings show Production. Rows of unstaged
                                ' policies leave Stage unset.
                                If dr(colIdxApprovalSetting).ToString = "2" OrElse dr(colIdxApprovalSetting).ToString = "3" Then
                                    c.Stage = GetDescription(CType(dr(colIdxStage), PatchingStages))
                                Else
                                    c.Stage = GetDescription(PatchingStages.Production)
                                End If
                            End If

                            ' Only the first row of each third-party pair is registered, so later
                            ' rows find it through ContainsKey and are merged into it.
                            If thirdParty Then
                                thirdPartyList.Add(New KeyValuePair(Of Integer, String)(c.ApprovalPolicyID, c.LTProductKey), c)
                            End If

                            tempPatchesList.Add(c)
                        Next
                    End Using
                End Using

                ' Replaced as a whole so the grid rebinds once.
                SetPatchesCollection = New ObservableCollection(Of SetPatchGridListItem)(tempPatchesList)
            Catch ex As Exception

                'Timeout cause 
                If (WasExceptionCausedFromTimeout(ex)) Then
                    Dim errorString As String = String.Format("Unable to gather patch approval data due to query timeout. If you experience this frequently please inform your Automate Administrator so they can set the 'LTLongQueryTimeout'property to a higher value.{0}{0}Note: the value is in seconds.", Environment.NewLine)
                    ' The dialog is marshalled to the UI thread. Dispatcher.Invoke blocks until
                    ' the dialog closes.
                    System.Windows.Application.Current.Dispatcher.Invoke(Sub()
                                                                              ShowOverlayAction.Invoke()
                                                                              DialogService.ShowDialog(errorString, "Error Loading Set Patches")
                                                                              HideOverlayAction.Invoke()
                                                                          End Sub)
                Else
                    LogExceptionAndShowMessage("Loading set patches", ex, ShowOverlayAction, HideOverlayAction, DialogService)
                End If
                ' Any failure leaves the grid empty instead of partly filled or stale.
                SetPatchesCollection = New ObservableCollection(Of SetPatchGridListItem)(New List(Of SetPatchGridListItem)())
            End Try
        End Sub

        ''' <summary>
        ''' The permission is checked again here as well as through CanExecute. One settings row is
        ''' inserted per selected discovered patch, and each patch's ApprovalPolicyCount is raised
        ''' by one, in batches of 250.
        ''' </summary>
        Private Sub ChangeApprovalSetting(ByVal setting As PatchApprovalSettings)
            If Not HasPatchApprovalPermissions(Nothing) Then Return

            Try
                Dim stage As Integer
                Dim insert As String = "INSERT INTO PatchApprovalSettings (ApprovalPolicyID, HotFixID, OS, Approval, Stage, SetBy, SetTime, Version) VALUES "
                Dim updateRule As String = "UPDATE HotfixData SET ApprovalPolicyCount = ApprovalPolicyCount + 1 WHERE "

                ' Staged policies start new settings at Testing; ChangeSetPatchStageAction can
                ' move them later.
                If _currentApprovalPolicy.RequiresApproval AndAlso
                    _currentApprovalPolicy.StageDelay Then
                    stage = PatchingStages.Testing
                Else
                    ' Goes to Production if no staging or bypassing staging.
                    stage = PatchingStages.Production
                End If

                Dim sql As String = insert
                Dim sqlUpdateCounts As String = updateRule
                Dim count As Integer = 0
                For Each item In SelectedDiscoveredPatchesCollection
                    ' Each row holds the policy ID, the product key as HotFixID, the OS, the
                    ' setting as an integer, the stage, the user, the time in "u" format, and
                    ' version "-1", which LoadSetPatches displays as "Stay Current". The trailing
                    ' comma is trimmed before execution.
                    sql &= String.Format("({0},'{1}','{2}',{3},{4},'{5}','{6}','-1'),", _currentApprovalPolicy.ID, EscapeSqlValue(item.LTProductKey), EscapeSqlValue(item.OS), CInt(setting), stage, EscapeSqlValue(g_Permissions.User.Name), Now.ToString("u"))
                    sqlUpdateCounts &= String.Format("(LTProductKey = '{0}' AND OS = '{1}')OR", EscapeSqlValue(item.LTProductKey), EscapeSqlValue(item.OS))
                    count += 1
                    If count = 250 Then
                        objdbCMD.Execute(sql.TrimEnd(","c), False)
                        objdbCMD.Execute(StripTrailingOr(sqlUpdateCounts), False)
                        sql = insert
                        sqlUpdateCounts = updateRule
                        count = 0
                    End If

                    g_Audit.AuditAction(String.Format("Patch '{0}' Approval was set to '{1}' for Approval Policy '{2}'",
                                                                  item.Title,
                                                                  GetDescription(setting),
                                                                  _currentApprovalPolicy.Name),
                                                                  171,
                                                                  _currentApprovalPolicy.ID,
                                                                  objdbfrm)

                Next

                If count > 0 Then
                    objdbCMD.Execute(sql.TrimEnd(","c), False)
                    objdbCMD.Execute(StripTrailingOr(sqlUpdateCounts), False)
                End If

            Catch ex As Exception
                LogExceptionAndShowMessage("Changing approval setting", ex, ShowOverlayAction, HideOverlayAction, DialogService)
            End Try
        End Sub

        ''' <summary>
        ''' Each call creates a new unit of work. A caller that loads, updates and commits the same
        ''' entity keeps a single instance for all three steps.
        ''' </summary>
        Private Function GetUnitOfWork() As IUnitOfWork
            Return _unitOfWorkFactory.CreateUnitOfWork()
        End Function

        ''' <summary>
        ''' Ignores its parameter so it can serve as the CanExecute for every gated command.
        ''' </summary>
        Public Function HasPatchApprovalPermissions(param As Object) As Boolean
            Return ApprovalEnabled
        End Function

        ''' <summary>
        ''' Removes the last two characters, the "OR" that each appended clause ends with. It is
        ''' only called after at least one clause was appended. Example: "...(A)OR" becomes
        ''' "...(A)".
        ''' </summary>
        Private Function StripTrailingOr(sql As String) As String
            Return sql.Substring(0, sql.Length - 2)
        End Function

        ''' <summary>
        ''' Doubles backslashes and single quotes so a value can sit inside a single-quoted SQL
        ''' literal; for example it's becomes it''s and a\b becomes a\\b. Nothing is returned as
        ''' Nothing.
        ''' </summary>
        Private Function EscapeSqlValue(value As String) As String
            If value Is Nothing Then Return value
            Return value.Replace("\", "\\").Replace("'", "''")
        End Function

        ''' <summary>
        ''' Walks the inner-exception chain and returns True if any message contains "timeout" in
        ''' any letter case. Example: an outer exception whose inner message is "Timeout expired"
        ''' gives True.
        ''' </summary>
        Private Function WasExceptionCausedFromTimeout(ex As Exception) As Boolean
            If (Not String.IsNullOrEmpty(ex.Message)) AndAlso ex.Message.ToLowerInvariant.Contains("timeout") Then Return True
            If ex.InnerException Is Nothing Then Return False
            Return WasExceptionCausedFromTimeout(ex.InnerException)
        End Function

    End Class


End Namespace
