' Backs a WPF page that lists patching groups in priority order and shows the selected group's
' membership, Microsoft update, third-party update, reboot and approval policies.
' AfterInitialCreationSetup and RefreshDataAction load the policy tables into cached queryables,
' and BuildGroupCollection turns a patch-group view into GroupCollection. Setting SelectedGroup
' runs LoadDetails, which fills the many bound text, option and visibility properties. Commands
' open modal dialogs, write through a fresh unit of work or direct SQL, call RefreshDataAction,
' and usually reselect the group by an ID they captured first. Membership and approval changes
' also start background work that queues database agent commands and resets automatic approvals.
Imports System.Windows
Imports IxbeDor

Namespace ViewModels
''' <summary>
''' Most members run on the UI thread. AutoJoinAction and the body of the task started in
''' ChangePolicyAction run on the thread pool, and AutoJoinAction reads SelectedGroup from there.
''' </summary>
Public Class PatchManagerGroupsViewModel
    Inherits PageViewModelBase


    ''' <summary>
    ''' Starts signaled, so the first LoadDetails call passes straight through. LoadDetails waits on
    ''' it for up to 15 seconds, keeps it unsignaled while it fills the detail properties, and
    ''' signals it again at the end, so overlapping loads run one after another.
    ''' </summary>
    Dim _approvalsEvent As New System.Threading.AutoResetEvent(True)

    ''' <summary>
    ''' Source of every unit of work that GetUnitOfWork returns; it is also passed into the
    ''' membership and group-selection modals.
    ''' </summary>
    Dim _unitOfWorkFactory As EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory
    ''' <summary>
    ''' Invoked by CancelCommand to leave the page.
    ''' </summary>
    Dim _backAction As Action
    ''' <summary>
    ''' True from construction until AfterInitialCreationSetup finishes without an exception. It
    ''' stays True after a failed load, so the next call tries again.
    ''' </summary>
    Dim _initialSetupNeeded As Boolean

    ''' <summary>
    ''' These cached lookups are replaced together on every refresh. LoadDetails, ChangePolicyAction
    ''' and OpenEditAction query them instead of asking for a new unit of work. Commands that write
    ''' policies therefore call RefreshDataAction, so that later lookups use queryables taken from
    ''' new units of work.
    ''' </summary>
    Dim _patchGroupPoliciesQueryable As IQueryable(Of EvvaLin.Data.Access.Models.PatchGroupPolicy)
    Dim _patchGroupApprovalPoliciesQueryable As IQueryable(Of EvvaLin.Data.Access.Models.PatchGroupApprovalPolicy)
    Dim _installSoftwarePoliciesQueryable As IQueryable(Of EvvaLin.Data.Access.Models.InstallSoftwarePolicy)
    Dim _rebootPoliciesQueryable As IQueryable(Of EvvaLin.Data.Access.Models.RebootPolicy)
    Dim _approvalPoliciesQueryable As IQueryable(Of EvvaLin.Data.Access.Models.ApprovalPolicy)
    Dim _masterGroupsQueryable As IQueryable(Of EvvaLin.Data.Access.Models.MasterGroup)

    ''' <summary>
    ''' Host callbacks that open the policy editors. OpenEditAction passes the position of the
    ''' group's current policy in a name-sorted list, which is -1 when none matches.
    ''' OpenApprovalEditAction passes on the index it receives as its command parameter.
    ''' </summary>
    Property OpenInstallAction As Action(Of Integer)
    Property OpenSoftwareAction As Action(Of Integer)
    Property OpenRebootAction As Action(Of Integer)
    Property OpenApprovalAction As Action(Of Integer)
    ''' <summary>
    ''' The code invokes these through their backing fields (_showOverlayAction and so on, which VB
    ''' matches regardless of case), so the host must assign them before any modal command runs.
    ''' Each modal window is opened between a ShowOverlayAction call and a HideOverlayAction call.
    ''' </summary>
    Property ShowOverlayAction As Action
    Property HideOverlayAction As Action
    ''' <summary>
    ''' Both are supplied by the constructor. HideLoadAction is invoked when
    ''' AfterInitialCreationSetup completes its load.
    ''' </summary>
    Property ShowLoadAction As Action
    Property HideLoadAction As Action

    Private _groupCollection As New ObjectModel.ObservableCollection(Of PatchManagerModels.GroupListItem)
    ''' <summary>
    ''' BuildGroupCollection assigns a new collection here, sorted from highest priority down,
    ''' instead of clearing the old one. Every refresh therefore replaces all item objects, and a
    ''' previously held SelectedGroup instance is no longer in the list. MoveUpAction and
    ''' MoveDownAction treat index 0 as the top.
    ''' </summary>
    Property GroupCollection As ObjectModel.ObservableCollection(Of PatchManagerModels.GroupListItem)
        Get
            Return _groupCollection
        End Get
        Set(value As ObjectModel.ObservableCollection(Of PatchManagerModels.GroupListItem))
            SetProperty(_groupCollection, value, "GroupCollection")
        End Set
    End Property

    ''' <summary>
    ''' LoadDetails replaces InstallOptions, SoftwareOptions and RebootOptions with fresh
    ''' collections, one CheckItem per option position: three for install, up to three for software
    ''' and two for reboot.
    ''' </summary>
    Private _installOptions As ObjectModel.ObservableCollection(Of PatchManagerModels.CheckItem)
    Property InstallOptions As ObjectModel.ObservableCollection(Of PatchManagerModels.CheckItem)
        Get
            Return _installOptions
        End Get
        Set(value As ObjectModel.ObservableCollection(Of PatchManagerModels.CheckItem))
            SetProperty(_installOptions, value, "InstallOptions")
        End Set
    End Property
    Private _softwareOptions As ObjectModel.ObservableCollection(Of PatchManagerModels.CheckItem)
    Property SoftwareOptions As ObjectModel.ObservableCollection(Of PatchManagerModels.CheckItem)
        Get
            Return _softwareOptions
        End Get
        Set(value As ObjectModel.ObservableCollection(Of PatchManagerModels.CheckItem))
            SetProperty(_softwareOptions, value, "SoftwareOptions")
        End Set
    End Property
    Private _rebootOptions As ObjectModel.ObservableCollection(Of PatchManagerModels.CheckItem)
    Property RebootOptions As ObjectModel.ObservableCollection(Of PatchManagerModels.CheckItem)
        Get
            Return _rebootOptions
        End Get
        Set(value As ObjectModel.ObservableCollection(Of PatchManagerModels.CheckItem))
            SetProperty(_rebootOptions, value, "RebootOptions")
        End Set
    End Property
    ''' <summary>
    ''' Rebuilt by LoadDetails. Policies that require approval are inserted at the front with a
    ''' leading asterisk.
    ''' </summary>
    Private _approvalList As ObjectModel.ObservableCollection(Of PatchManagerModels.ApprovalListItem)
    Property ApprovalList As ObjectModel.ObservableCollection(Of PatchManagerModels.ApprovalListItem)
        Get
            Return _approvalList
        End Get
        Set(value As ObjectModel.ObservableCollection(Of PatchManagerModels.ApprovalListItem))
            SetProperty(_approvalList, value, "ApprovalList")
        End Set
    End Property

    ''' <summary>
    ''' A plain auto-property with no change notification of its own; the SelectedGroup setter
    ''' raises NotifyPropertyChanged for it after setting it. It is False when the group's install
    ''' policy name reads "not set" in any letter case.
    ''' </summary>
    Property IsMSUPShortcutEnabled As Boolean = True

    ''' <summary>
    ''' Holds the policy name, or "Not Set" when the group's installID is -1 or that ID is not among
    ''' the cached policies.
    ''' </summary>
    Private _installName As String
    Property InstallName As String
        Get
            Return _installName
        End Get
        Set(value As String)
            SetProperty(_installName, value, "InstallName")
        End Set
    End Property

    ''' <summary>
    ''' The description of the policy's UpdateMode, read as a WindowsUpdateAgentModes value.
    ''' </summary>
    Private _installUpdate As String
    Property InstallUpdate As String
        Get
            Return _installUpdate
        End Get
        Set(value As String)
            SetProperty(_installUpdate, value, "InstallUpdate")
        End Set
    End Property

    ''' <summary>
    ''' LoadDetails picks one of three shapes from the policy's Day value. Custom gets the Custom
    ''' description, with month, date and time held in the properties below. Any other day gets
    ''' "Every &lt;day&gt; At &lt;start&gt; - &lt;end&gt;". None gets the bare description.
    ''' </summary>
    Private _installSchedule As String
    Property InstallSchedule As String
        Get
            Return _installSchedule
        End Get
        Set(value As String)
            SetProperty(_installSchedule, value, "InstallSchedule")
        End Set
    End Property
    ''' <summary>
    ''' Filled only for Custom schedules; otherwise InstallScheduleCustomInfoVisibility hides this
    ''' property and the two after it.
    ''' </summary>
    Private _installScheduleMonth As String
    Property InstallScheduleMonth As String
        Get
            Return _installScheduleMonth
        End Get
        Set(value As String)
            SetProperty(_installScheduleMonth, value, "InstallScheduleMonth")
        End Set
    End Property
    Private _installScheduleDate As String
    Property InstallScheduleDate As String
        Get
            Return _installScheduleDate
        End Get
        Set(value As String)
            SetProperty(_installScheduleDate, value, "InstallScheduleDate")
        End Set
    End Property
    ''' <summary>
    ''' Holds the start description and the end time, for example "10:00 PM - 1:00 AM" when the
    ''' start parses to 22:00 and the duration gives 3 hours.
    ''' </summary>
    Private _installScheduleTime As String
    Property InstallScheduleTime As String
        Get
            Return _installScheduleTime
        End Get
        Set(value As String)
            SetProperty(_installScheduleTime, value, "InstallScheduleTime")
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as IsMSUPShortcutEnabled, driven by the group's software policy name.
    ''' </summary>
    Property IsSoftwareNameShortcutEnabled As Boolean = True

    ''' <summary>
    ''' Shows "-" when the software licence flag is off, "Not Set" when the group has no matching
    ''' policy, and otherwise the policy name.
    ''' </summary>
    Private _softwareName As String
    Property SoftwareName As String
        Get
            Return _softwareName
        End Get
        Set(value As String)
            SetProperty(_softwareName, value, "SoftwareName")
        End Set
    End Property

    ''' <summary>
    ''' Reads "Not Set" when option position 7 is set on the software policy; otherwise it takes the
    ''' same shapes as InstallSchedule.
    ''' </summary>
    Private _softwareSchedule As String
    Property SoftwareSchedule As String
        Get
            Return _softwareSchedule
        End Get
        Set(value As String)
            SetProperty(_softwareSchedule, value, "SoftwareSchedule")
        End Set
    End Property
    Private _softwareScheduleMonth As String
    Property SoftwareScheduleMonth As String
        Get
            Return _softwareScheduleMonth
        End Get
        Set(value As String)
            SetProperty(_softwareScheduleMonth, value, "SoftwareScheduleMonth")
        End Set
    End Property
    Private _softwareScheduleDate As String
    Property SoftwareScheduleDate As String
        Get
            Return _softwareScheduleDate
        End Get
        Set(value As String)
            SetProperty(_softwareScheduleDate, value, "SoftwareScheduleDate")
        End Set
    End Property
    Private _softwareScheduleTime As String
    Property SoftwareScheduleTime As String
        Get
            Return _softwareScheduleTime
        End Get
        Set(value As String)
            SetProperty(_softwareScheduleTime, value, "SoftwareScheduleTime")
        End Set
    End Property
    ''' <summary>
    ''' Same pattern as IsMSUPShortcutEnabled, driven by the group's reboot policy name.
    ''' </summary>
    Property IsRebootNameShortcutEnabled As Boolean = True

    Private _rebootName As String
    Property RebootName As String
        Get
            Return _rebootName
        End Get
        Set(value As String)
            SetProperty(_rebootName, value, "RebootName")
        End Set
    End Property

    ''' <summary>
    ''' The description of the policy's RebootMode, read as a RebootModes value.
    ''' </summary>
    Private _rebootMode As String
    Property RebootMode As String
        Get
            Return _rebootMode
        End Get
        Set(value As String)
            SetProperty(_rebootMode, value, "RebootMode")
        End Set
    End Property

    ''' <summary>
    ''' Text chosen from the policy's RebootAction code, 0 to 3. Code 1 includes the extension in
    ''' minutes.
    ''' </summary>
    Private _rebootAction As String
    Property RebootAction As String
        Get
            Return _rebootAction
        End Get
        Set(value As String)
            SetProperty(_rebootAction, value, "RebootAction")
        End Set
    End Property

    ''' <summary>
    ''' Only shown for RebootAction code 2; RebootScheduleVisibility collapses it for the other
    ''' codes.
    ''' </summary>
    Private _rebootSchedule As String
    Property RebootSchedule As String
        Get
            Return _rebootSchedule
        End Get
        Set(value As String)
            SetProperty(_rebootSchedule, value, "RebootSchedule")
        End Set
    End Property
    Private _rebootScheduleMonth As String
    Property RebootScheduleMonth As String
        Get
            Return _rebootScheduleMonth
        End Get
        Set(value As String)
            SetProperty(_rebootScheduleMonth, value, "RebootScheduleMonth")
        End Set
    End Property
    Private _rebootScheduleDate As String
    Property RebootScheduleDate As String
        Get
            Return _rebootScheduleDate
        End Get
        Set(value As String)
            SetProperty(_rebootScheduleDate, value, "RebootScheduleDate")
        End Set
    End Property
    Private _rebootScheduleTime As String
    Property RebootScheduleTime As String
        Get
            Return _rebootScheduleTime
        End Get
        Set(value As String)
            SetProperty(_rebootScheduleTime, value, "RebootScheduleTime")
        End Set
    End Property

    ''' <summary>
    ''' MoveUpAction reorders only while this equals "". In VB a Nothing string also compares equal
    ''' to "". MoveDownAction does not check it.
    ''' </summary>
    Private _searchText As String = ""
    Property SearchText As String
        Get
            Return _searchText
        End Get
        Set(value As String)
            SetProperty(_searchText, value, "SearchText")
        End Set
    End Property

    ''' <summary>
    ''' ShowOptionsCommand sets it to True, and opening the membership modal from the options sets
    ''' it back to False.
    ''' </summary>
    Private _optionsVisible As Boolean = False
    Property OptionsVisible As Boolean
        Get
            Return _optionsVisible
        End Get
        Set(value As Boolean)
            SetProperty(_optionsVisible, value, "OptionsVisible")
        End Set
    End Property

    ''' <summary>
    ''' RemoveGroupAction collapses it. LoadDetails shows it again when RefreshDataAction selects
    ''' the first remaining group, so it stays collapsed only when no groups are left.
    ''' </summary>
    Private _groupDetailsVisibility As Windows.Visibility
    Property GroupDetailsVisibility As Windows.Visibility
        Get
            Return _groupDetailsVisibility
        End Get
        Set(value As Windows.Visibility)
            SetProperty(_groupDetailsVisibility, value, "GroupDetailsVisibility")
        End Set
    End Property
    Private _installDetailsVisibility As Windows.Visibility
    Property InstallDetailsVisibility As Windows.Visibility
        Get
            Return _installDetailsVisibility
        End Get
        Set(value As Windows.Visibility)
            SetProperty(_installDetailsVisibility, value, "InstallDetailsVisibility")
        End Set
    End Property
    Private _installScheduleCustomInfoVisibility As Windows.Visibility
    Property InstallScheduleCustomInfoVisibility As Windows.Visibility
        Get
            Return _installScheduleCustomInfoVisibility
        End Get
        Set(value As Windows.Visibility)
            SetProperty(_installScheduleCustomInfoVisibility, value, "InstallScheduleCustomInfoVisibility")
        End Set
    End Property
    Private _softwareDetailsVisibility As Windows.Visibility
    Property SoftwareDetailsVisibility As Windows.Visibility
        Get
            Return _softwareDetailsVisibility
        End Get
        Set(value As Windows.Visibility)
            SetProperty(_softwareDetailsVisibility, value, "SoftwareDetailsVisibility")
        End Set
    End Property
    ''' <summary>
    ''' Starts Collapsed. LoadDetails shows it only for a software policy that has option position 7
    ''' set.
    ''' </summary>
    Private _softwareManualScheduleTextVisibility As Windows.Visibility = Windows.Visibility.Collapsed
    Property SoftwareManualScheduleTextVisibility As Windows.Visibility
        Get
            Return _softwareManualScheduleTextVisibility
        End Get
        Set(value As Windows.Visibility)
            SetProperty(_softwareManualScheduleTextVisibility, value, "SoftwareManualScheduleTextVisibility")
        End Set
    End Property
    Private _softwareScheduleCustomInfoVisibility As Windows.Visibility
    Property SoftwareScheduleCustomInfoVisibility As Windows.Visibility
        Get
            Return _softwareScheduleCustomInfoVisibility
        End Get
        Set(value As Windows.Visibility)
            SetProperty(_softwareScheduleCustomInfoVisibility, value, "SoftwareScheduleCustomInfoVisibility")
        End Set
    End Property
    Private _rebootDetailsVisibility As Windows.Visibility
    Property RebootDetailsVisibility As Windows.Visibility
        Get
            Return _rebootDetailsVisibility
        End Get
        Set(value As Windows.Visibility)
            SetProperty(_rebootDetailsVisibility, value, "RebootDetailsVisibility")
        End Set
    End Property

    ''' <summary>
    ''' Visible only when the reboot policy's action code is 2.
    ''' </summary>
    Private _rebootScheduleVisibility As Windows.Visibility
    Property RebootScheduleVisibility As Windows.Visibility
        Get
            Return _rebootScheduleVisibility
        End Get
        Set(value As Windows.Visibility)
            SetProperty(_rebootScheduleVisibility, value, "RebootScheduleVisibility")
        End Set
    End Property

    Private _rebootScheduleCustomInfoVisibility As Windows.Visibility
    Property RebootScheduleCustomInfoVisibility As Windows.Visibility
        Get
            Return _rebootScheduleCustomInfoVisibility
        End Get
        Set(value As Windows.Visibility)
            SetProperty(_rebootScheduleCustomInfoVisibility, value, "RebootScheduleCustomInfoVisibility")
        End Set
    End Property

    ''' <summary>
    ''' LoadDetails sets this and EmptyApprovalDetailsVisibility as a pair, one Visible and the
    ''' other Collapsed, depending on whether the group has any approval links.
    ''' </summary>
    Private _approvalDetailsVisibility As Windows.Visibility
    Property ApprovalDetailsVisibility As Windows.Visibility
        Get
            Return _approvalDetailsVisibility
        End Get
        Set(value As Windows.Visibility)
            SetProperty(_approvalDetailsVisibility, value, "ApprovalDetailsVisibility")
        End Set
    End Property
    Private _emptyApprovalDetailsVisibility As Windows.Visibility
    Property EmptyApprovalDetailsVisibility As Windows.Visibility
        Get
            Return _emptyApprovalDetailsVisibility
        End Get
        Set(value As Windows.Visibility)
            SetProperty(_emptyApprovalDetailsVisibility, value, "EmptyApprovalDetailsVisibility")
        End Set
    End Property

    ''' <summary>
    ''' Hidden, unlike Collapsed, keeps the label's layout space reserved. LoadDetails shows it for
    ''' groups whose GroupType is not 3.
    ''' </summary>
    Private _linkedLabelVisibility As Windows.Visibility = Windows.Visibility.Hidden
    Property LinkedLabelVisibility As Windows.Visibility
        Get
            Return _linkedLabelVisibility
        End Get
        Set(value As Windows.Visibility)
            SetProperty(_linkedLabelVisibility, value, "LinkedLabelVisibility")
        End Set
    End Property

    ''' <summary>
    ''' Button text that follows the same GroupType test as RemoveGroupAction: "Remove Group" for
    ''' type 3 and "Unlink Group" otherwise.
    ''' </summary>
    Private _removeName As String
    Property RemoveName As String
        Get
            Return _removeName
        End Get
        Set(value As String)
            SetProperty(_removeName, value, "RemoveName")
        End Set
    End Property

    ''' <summary>
    ''' Set to "Date: " when a custom schedule's CustomAction is Dates, and to "Day: " for any other
    ''' CustomAction. The software and reboot titles follow the same rule.
    ''' </summary>
    Private _installDateTitle As String
    Property InstallDateTitle As String
        Get
            Return _installDateTitle
        End Get
        Set(value As String)
            SetProperty(_installDateTitle, value, "InstallDateTitle")
        End Set
    End Property

    Private _softwareDateTitle As String
    Property SoftwareDateTitle As String
        Get
            Return _softwareDateTitle
        End Get
        Set(value As String)
            SetProperty(_softwareDateTitle, value, "SoftwareDateTitle")
        End Set
    End Property

    Private _rebootDateTitle As String
    Property RebootDateTitle As String
        Get
            Return _rebootDateTitle
        End Get
        Set(value As String)
            SetProperty(_rebootDateTitle, value, "RebootDateTitle")
        End Set
    End Property

    Private _selectedGroup As PatchManagerModels.GroupListItem
    Property SelectedGroup As PatchManagerModels.GroupListItem
        Get
            Return _selectedGroup
        End Get
        Set(value As PatchManagerModels.GroupListItem)
            ' Nothing is ignored, so clearing the list selection keeps the last group and its
            ' details. A FirstOrDefault reselection that finds no match also leaves the current
            ' group in place.
            If value IsNot Nothing Then
                SetProperty(_selectedGroup, value, "SelectedGroup")
                If _selectedGroup IsNot Nothing Then
                    ' ToLower makes the "not set" test ignore letter case. The names come from the
                    ' display columns that BuildGroupCollection copies.
                    If _selectedGroup.InstallPolicy.ToLower = "not set" Then
                        IsMSUPShortcutEnabled = False
                    Else
                        IsMSUPShortcutEnabled = True
                    End If
                    If _selectedGroup.SoftwarePolicy.ToLower = "not set" Then
                        IsSoftwareNameShortcutEnabled = False
                    Else
                        IsSoftwareNameShortcutEnabled = True
                    End If
                    If _selectedGroup.RebootPolicy.ToLower = "not set" Then
                        IsRebootNameShortcutEnabled = False
                    Else
                        IsRebootNameShortcutEnabled = True
                    End If
                    ' The three flags are auto-properties, so their change is announced here
                    ' explicitly.
                    NotifyPropertyChanged("IsMSUPShortcutEnabled")
                    NotifyPropertyChanged("IsSoftwareNameShortcutEnabled")
                    NotifyPropertyChanged("IsRebootNameShortcutEnabled")
                End If

                ' LoadDetails reads SelectedGroup, so it must run after the field is stored.
                LoadDetails()
                ' Matches the group by ID rather than by reference, because refreshes replace the
                ' item objects. The result is -1 when the group is not in the current collection.
                SelectedIndex = GroupCollection.ToList.FindIndex(Function(x As PatchManagerModels.GroupListItem) x.groupID = value.groupID)
            End If
        End Set
    End Property

    Private _selectedIndex As Integer
    Property SelectedIndex As Integer
        Get
            Return _selectedIndex
        End Get
        Set(value As Integer)
            SetProperty(_selectedIndex, value, "SelectedIndex")
        End Set
    End Property

    ''' <summary>
    ''' Holds "Manual" or "Autojoin - " followed by the sensor check name for the group's
    ''' AutoJoinScript. The name part is empty when no sensor check matches.
    ''' </summary>
    Private _populationDetail As String
    Property PopulationDetail As String
        Get
            Return _populationDetail
        End Get
        Set(value As String)
            SetProperty(_populationDetail, value, "PopulationDetail")
        End Set
    End Property

    ''' <summary>
    ''' A read-only auto-property. NewGroupAction uses it through its backing field
    ''' _evvaLinConnectionFactory, while ChangePolicyAction and AutoJoinAction create their own
    ''' factory instances.
    ''' </summary>
    Private ReadOnly Property EvvaLinConnectionFactory As EvvaLinCommon.IEvvaLinConnectionFactory = New EvvaLinConnection.EvvaLinConnectionFactory

    ''' <summary>
    ''' Licensing flag read in AfterInitialCreationSetup. When it is False, LoadDetails shows "-"
    ''' for the third-party policy and hides its details.
    ''' </summary>
    Private _softwareEnabled As Boolean
    Property SoftwareEnabled As Boolean
        Get
            Return _softwareEnabled
        End Get
        Set(value As Boolean)
            SetProperty(_softwareEnabled, value, "SoftwareEnabled")
        End Set
    End Property
    ''' <summary>
    ''' The group-management permission read in AfterInitialCreationSetup. ChangePolicyAction saves
    ''' approval-policy changes only when it is True.
    ''' </summary>
    Private _configEnabled As Boolean
    Property ConfigEnabled As Boolean
        Get
            Return _configEnabled
        End Get
        Set(value As Boolean)
            SetProperty(_configEnabled, value, "ConfigEnabled")
        End Set
    End Property
    ''' <summary>
    ''' Settable, so the host can supply another IDialogService. Every confirmation, notice and
    ''' error message in this class goes through it.
    ''' </summary>
    Public Property DialogService As IxbeDor.Services.IDialogService = New IxbeDor.Services.DialogService()
    ''' <summary>
    ''' Only stores its arguments and marks the initial load as pending; no data is read until
    ''' AfterInitialCreationSetup runs. Overlay and editor callbacks are assigned through their
    ''' properties afterwards.
    ''' </summary>
    Sub New(ByRef UnitOfWorkFactory As EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory, backAction As Action, showLoad As Action, hideLoad As Action)
        _unitOfWorkFactory = UnitOfWorkFactory
        _backAction = backAction
        ShowLoadAction = showLoad
        HideLoadAction = hideLoad

        _initialSetupNeeded = True

    End Sub
    ''' <summary>
    ''' Loads the permission and licence flags, the cached queryables and the group list, then
    ''' selects the first group, which runs LoadDetails. Without refresh it does this work only
    ''' once; Refresh passes True to force it again. Any exception is only logged.
    ''' </summary>
    Sub AfterInitialCreationSetup(Optional refresh As Boolean = False)
        If _initialSetupNeeded OrElse refresh Then
            Try
                ConfigEnabled = g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.GROUP_MANAGEMENT)
                SoftwareEnabled = objConfig.IsLicensedForAppCare
                _patchGroupPoliciesQueryable = GetUnitOfWork.PatchGroupPolicies.GetAll
                _patchGroupApprovalPoliciesQueryable = GetUnitOfWork.PatchGroupApprovalPolicies.GetAll
                _installSoftwarePoliciesQueryable = GetUnitOfWork.InstallSoftwarePolicies.GetAll
                _rebootPoliciesQueryable = GetUnitOfWork.RebootPolicies.GetAll
                _approvalPoliciesQueryable = GetUnitOfWork.ApprovalPolicies.GetAll
                _masterGroupsQueryable = GetUnitOfWork.MasterGroups.GetAll
                BuildGroupCollection()
                ' With no groups, nothing is selected and the detail properties keep whatever
                ' values they had.
                If GroupCollection.Count > 0 Then
                    SelectedGroup = GroupCollection(0)
                End If
                _hideLoadAction.Invoke()
                ' Cleared only after every step above has succeeded.
                _initialSetupNeeded = False
            Catch ex As Exception
                LogEvent("Error loading patch manager configuration groups page: " & ex.Message)
            End Try
        End If
    End Sub

#Region "Command Stuff"
    ''' <summary>
    ''' Each RelayCommand wraps a private handler that takes an optional parameter. The read-only
    ''' properties expose the commands as ICommand for binding.
    ''' </summary>
    Private _showOptions As New RelayCommand(AddressOf ShowOptionsAction)
    Public ReadOnly Property ShowOptionsCommand As Windows.Input.ICommand
        Get
            Return _showOptions
        End Get
    End Property
    Private Sub ShowOptionsAction(Optional prop As Object = Nothing)
        OptionsVisible = True
    End Sub

    Private _refreshData As New RelayCommand(AddressOf RefreshDataAction)
    Public ReadOnly Property RefreshDataCommand As Windows.Input.ICommand
        Get
            Return _refreshData
        End Get
    End Property
    ''' <summary>
    ''' Repeats the data part of AfterInitialCreationSetup without re-reading permissions or
    ''' licensing. When any groups exist it moves the selection to the first, highest-priority one,
    ''' so callers that want to stay on a group capture its ID first and reselect it afterwards.
    ''' </summary>
    Private Sub RefreshDataAction(Optional prop As Object = Nothing)
        _patchGroupPoliciesQueryable = GetUnitOfWork.PatchGroupPolicies.GetAll
        _patchGroupApprovalPoliciesQueryable = GetUnitOfWork.PatchGroupApprovalPolicies.GetAll
        _installSoftwarePoliciesQueryable = GetUnitOfWork.InstallSoftwarePolicies.GetAll
        _rebootPoliciesQueryable = GetUnitOfWork.RebootPolicies.GetAll
        _approvalPoliciesQueryable = GetUnitOfWork.ApprovalPolicies.GetAll
        _masterGroupsQueryable = GetUnitOfWork.MasterGroups.GetAll
        BuildGroupCollection()
        If GroupCollection.Count > 0 Then
            SelectedGroup = GroupCollection(0)
        End If
    End Sub
    Private _openMembership As New RelayCommand(AddressOf OpenMembershipAction)
    Public ReadOnly Property OpenMembershipCommand As Windows.Input.ICommand
        Get
            Return _openMembership
        End Get
    End Property
    ''' <summary>
    ''' Opens the membership modal in its non-edit form (False, Nothing) and discards the result;
    ''' nothing is saved from here.
    ''' </summary>
    Private Sub OpenMembershipAction(Optional prop As Object = Nothing)
        Dim ModalViewModel As New MembershipModalViewModel(_unitOfWorkFactory, False, Nothing)
        Dim ModalView As New MembershipModal(ModalViewModel)
        OptionsVisible = False
        _showOverlayAction.Invoke()
        ModalView.ShowDialog()
        _hideOverlayAction.Invoke()
    End Sub

    Private _newGroup As New RelayCommand(AddressOf NewGroupAction)
    Public ReadOnly Property NewGroupCommand As Windows.Input.ICommand
        Get
            Return _newGroup
        End Get
    End Property
    ''' <summary>
    ''' Creates a master group, its patch policy row and its computer memberships from the
    ''' membership modal. Each step commits on its own, in that order, so later steps can use the
    ''' new group's ID.
    ''' </summary>
    Private Sub NewGroupAction(Optional prop As Object = Nothing)
        Try
            Dim ModalViewModel As New MembershipModalViewModel(_unitOfWorkFactory, False, Nothing)
            Dim ModalView As New MembershipModal(ModalViewModel)
            _showOverlayAction.Invoke()
            ModalView.ShowDialog()
            _hideOverlayAction.Invoke()
            If ModalViewModel.DialogResult = True Then
                Dim unitOfWork = GetUnitOfWork()
                Dim masterGroup As New EvvaLin.Data.Access.Models.MasterGroup
                ' Looks up the group named 'Patching' to nest the new group under. If it is not
                ' found, the new group becomes a root group with depth 0.
                Using result = objdbCMD.ExecuteDataTable("SELECT GroupID, FullName FROM mastergroups WHERE Name = 'Patching'", False)
                    If result IsNot Nothing AndAlso result.Tables(0).Rows.Count > 0 Then
                        Dim row As DataRow = result.Tables(0).Rows(0)
                        ' Example: a Patching row with GroupID 12 and FullName 'Patching', plus
                        ' the new name 'Servers', gives ParentID 12, Parents ',12,' and FullName
                        ' 'Patching.Servers'.
                        masterGroup.ParentID = row("GroupID")
                        masterGroup.Parents = String.Format(",{0},", row("GroupID"))
                        masterGroup.Children = ","
                        masterGroup.Depth = 1
                        masterGroup.Permissions = 0
                        masterGroup.GroupID = 0
                        masterGroup.FullName = String.Format("{0}.{1}", row("FullName"), ModalViewModel.Name)
                        masterGroup.Template = 0
                    Else
                        masterGroup.ParentID = 0
                        masterGroup.Parents = ","
                        masterGroup.Children = ","
                        masterGroup.FullName = ModalViewModel.Name
                        masterGroup.Depth = 0
                        masterGroup.Permissions = 0
                        masterGroup.Template = 0
                    End If
                End Using
                ' A chosen auto-join item sets LimitToParent to 1 and stores its ID as
                ' AutoJoinScript. LoadDetails later looks up the sensor name through that ID.
                If ModalViewModel.SelectedAutoJoin IsNot Nothing Then
                    masterGroup.LimitToParent = 1
                    masterGroup.AutoJoinScript = ModalViewModel.SelectedAutoJoin.ID
                Else
                    masterGroup.LimitToParent = 0
                    masterGroup.AutoJoinScript = 0
                End If
                masterGroup.Notes = String.Empty
                masterGroup.GUID = Guid.NewGuid().ToString()
                masterGroup.MaintenanceID = 0
                masterGroup.MaintWindowApplied = Now()
                masterGroup.Name = ModalViewModel.Name
                ' GroupType 3 marks a group created on this page. RemoveGroupAction deletes such
                ' groups outright and LoadDetails labels them "Remove Group", while groups of
                ' other types are only unlinked.
                masterGroup.GroupType = 3
                masterGroup.Master = 2

                unitOfWork.MasterGroups.Add(masterGroup)
                ' Committed before anything reads masterGroup.GroupID, which the rest of the
                ' method uses as the new group's key.
                unitOfWork.CommitChanges(False)

                ' Appends the new ID and a comma to the Children list of the group named
                ' 'Patching', keeping the comma-wrapped form: ',5,' becomes ',5,37,' for new ID
                ' 37. Without such a group the update matches no row.
                objdbMain.Execute(String.Format("UPDATE mastergroups SET Children = CONCAT(Children, '{0},') WHERE Name = 'Patching'", masterGroup.GroupID), False)
                Dim policy As New EvvaLin.Data.Access.Models.PatchGroupPolicy
                policy.GroupID = masterGroup.GroupID
                policy.GroupName = ModalViewModel.Name
                ' -1 means no policy of that kind. LoadDetails shows -1 as "Not Set", and
                ' ChangePolicyAction writes -1 back when the modal returns PolicyID -1.
                policy.InstallPolicy = -1
                policy.SoftwarePolicy = -1
                policy.RebootPolicy = -1
                policy.ComputerLevelOverride = -1
                policy.Membership = ModalViewModel.PopulationType

                ' A new group takes one more than the highest cached priority, so it sorts to the
                ' top of GroupCollection. Example: priorities 0, 1 and 4 give 5. An empty list
                ' gives 0.
                If GroupCollection.Count > 0 Then
                    policy.Priority = (From y In _patchGroupPoliciesQueryable
                                   Order By y.Priority Descending
                                   Select y.Priority + 1).FirstOrDefault()
                Else
                    policy.Priority = 0
                End If
                unitOfWork.PatchGroupPolicies.Add(policy)
                unitOfWork.CommitChanges(False)

                ' Builds one multi-row VALUES list with a shared @groupid and one numbered
                ' parameter per computer. Two computers produce "(@groupid,
                ' @computerid0),(@groupid, @computerid1)". With no computers the inserts are
                ' skipped.
                Dim Params As New EvvaLin.Interfaces.ParameterizedQuery
                Dim i As Integer = 0
                Dim SqlQuery As New List(Of String)
                Params.Parameters.Add(New EvvaLin.Interfaces.QueryParameter("@groupid", policy.GroupID.ToString))
                For Each computer In ModalViewModel.CurrentComputersCollection
                    Params.Parameters.Add(New EvvaLin.Interfaces.QueryParameter(String.Format("@computerid{0}", i), computer.DeviceID.ToString))
                    SqlQuery.Add(String.Format("(@groupid, @computerid{0})", i))
                    i += 1
                Next
                If SqlQuery.Count > 0 Then
                    Using connection = _evvaLinConnectionFactory.CreateConnection(objConfig)
                        ' INSERT IGNORE turns rows that collide with a unique key into no-ops
                        ' instead of failing the whole statement.
                        Params.Query = String.Format("INSERT IGNORE INTO subgroups (GroupID, ComputerID) VALUES {0};", String.Join(",", SqlQuery))
                        connection.ExecuteNonQuery(Params)
                        Params.Query = String.Format("INSERT IGNORE INTO subgroupwchildren (GroupID, ComputerID) VALUES {0};", String.Join(", ", SqlQuery))
                        connection.ExecuteNonQuery(Params)
                        ' Params.Query still holds the subgroupwchildren statement here. Changing
                        ' the @groupid value to the parent's ID and running it again adds the same
                        ' computers to the parent in that table only.
                        If masterGroup.ParentID <> 0 Then
                            Params.Parameters.FirstOrDefault(Function(x) x.Name = "@groupid").Data = masterGroup.ParentID.ToString
                            connection.ExecuteNonQuery(Params)
                        End If
                    End Using
                End If
                g_Audit.AuditAction("New Patching Group was added", 167, policy.GroupID, objdbfrm, "", "", "")

                ' The new group has the highest priority, so the refresh selects it as the first
                ' item.
                RefreshDataAction()
            End If
        Catch ex As Exception
            ' Reports errors from any step. Rows committed before the failure, such as the master
            ' group or policy row, are kept.
            DialogService.ShowDialog("Error adding new group: " & ex.Message, "Group Creation Error")
            LogEvent("Error adding new group: " & ex.Message)
        End Try

    End Sub

    Private _removeGroup As New RelayCommand(AddressOf RemoveGroupAction)
    Public ReadOnly Property RemoveGroupCommand As Windows.Input.ICommand
        Get
            Return _removeGroup
        End Get
    End Property
    ''' <summary>
    ''' A group must be selected. The GroupType lookup yields 0 when no master group row matches,
    ''' and 0 takes the unlink path.
    ''' </summary>
    Private Sub RemoveGroupAction(Optional prop As Object = Nothing)
        Dim groupType = (From x In GetUnitOfWork.MasterGroups.GetAll()
                        Where x.GroupID = SelectedGroup.groupID
                        Select selectedGroupType = x.GroupType).FirstOrDefault
        Dim dialogMessage As String
        If groupType = 3 Then
            dialogMessage = "Do you want to remove the selected group?"
        Else
            dialogMessage = "Do you want to unlink the selected group?"
        End If
        _showOverlayAction.Invoke()
        ' Declining still runs the visibility resets and RefreshDataAction below, so the selection
        ' moves to the first group either way.
        If DialogService.ShowDialog(dialogMessage, String.Empty, IxbeDor.Services.IDialogService.DialogButtons.YesNo) = IxbeDor.Services.IDialogService.DialogResult.Yes Then
            Dim unitOfWork = GetUnitOfWork()
            ' These deletes are staged on this unit of work and applied together by CommitChanges
            ' below. The stored procedure call runs at once through objdbCMD, before that commit.
            Dim patchGroupPolicy = (From x In unitOfWork.PatchGroupPolicies.GetAll
                                   Where x.GroupID = SelectedGroup.groupID).FirstOrDefault
            unitOfWork.PatchGroupPolicies.Delete(patchGroupPolicy)
            Dim patchGroupAppPolicy = (From x In unitOfWork.PatchGroupApprovalPolicies.GetAll
                                      Where x.GroupID = SelectedGroup.groupID).ToList
            For Each item In patchGroupAppPolicy
                unitOfWork.PatchGroupApprovalPolicies.Delete(item)
            Next
            If groupType = 3 Then
                Dim masterGroup = (From x In unitOfWork.MasterGroups.GetAll
                        Where x.GroupID = SelectedGroup.groupID).FirstOrDefault
                ' Only groups of type 3 lose their master group. For other types the group stays,
                ' and only its patch policy and approval links are removed.
                objdbCMD.Execute($"CALL sp_DeleteGroup({masterGroup.GroupID})", False)
            End If
            unitOfWork.CommitChanges(False)
        End If
        _hideOverlayAction.Invoke()
        ' Hides the removed group's panels. The selection made by RefreshDataAction below brings
        ' them back for the first remaining group.
        GroupDetailsVisibility = Visibility.Collapsed
        InstallDetailsVisibility = Visibility.Collapsed
        SoftwareDetailsVisibility = Visibility.Collapsed
        RebootDetailsVisibility = Visibility.Collapsed
        ApprovalDetailsVisibility = Visibility.Collapsed
        RefreshDataAction()
    End Sub
    Private _changePolicy As New RelayCommand(AddressOf ChangePolicyAction)
    Public ReadOnly Property ChangePolicyCommand As Windows.Input.ICommand
        Get
            Return _changePolicy
        End Get
    End Property
    ''' <summary>
    ''' The command parameter picks the policy kind: 0 Microsoft update, 1 third-party update, 2
    ''' reboot, 3 approval policies (multiple selection). targetGroupId is captured because every
    ''' save ends in RefreshDataAction, which selects the first group; the last line selects the
    ''' original group again, even after a cancel.
    ''' </summary>
    Private Sub ChangePolicyAction(Optional prop As Object = Nothing)
        Dim policyOption As Integer = CType(prop, Integer)
        Dim targetGroupId As Integer = SelectedGroup.groupID
        Select Case policyOption
            Case 0
                ' Offers only non-third-party install policies, sorted by name, and passes the
                ' group's current installID. Cases 1 and 2 follow the same pattern for third-party
                ' and reboot policies.
                Dim modalViewModel As New SelectSinglePolicyModalViewModel("Microsoft Update Policy", (From x In _installSoftwarePoliciesQueryable Where x.IsThirdParty = False Order By x.Name Select x).ToList, SelectedGroup.installID)
                Dim modal As New SelectSinglePolicyModal(modalViewModel)
                _showOverlayAction.Invoke()
                modal.ShowDialog()
                _hideOverlayAction.Invoke()
                ' Nothing is saved on cancel or when the modal had no policies to offer.
                If modalViewModel.DialogResult AndAlso modalViewModel.PolicyCollection.Count > 0 Then
                    Dim unitOfWork = GetUnitOfWork()
                    Dim patchGroupPolicy = (From x In unitOfWork.PatchGroupPolicies.GetAll
                                   Where x.GroupID = SelectedGroup.groupID).FirstOrDefault
                    If modalViewModel.PolicyID = -1 Then
                        patchGroupPolicy.InstallPolicy = -1
                    Else
                        ' Looks up the chosen ID in the cached policies. If it is not there,
                        ' FirstOrDefault yields 0 and 0 is stored.
                        patchGroupPolicy.InstallPolicy = (From x In _installSoftwarePoliciesQueryable Where x.ID = modalViewModel.PolicyID Select x.ID).FirstOrDefault
                    End If

                    unitOfWork.PatchGroupPolicies.Update(patchGroupPolicy)
                    unitOfWork.CommitChanges(False)

                    RefreshDataAction()
                End If
            Case 1
                Dim modalViewModel As New SelectSinglePolicyModalViewModel("Third Party Update Policy", (From x In _installSoftwarePoliciesQueryable Where x.IsThirdParty = True Order By x.Name Select x).ToList, SelectedGroup.softwareID)
                Dim modal As New SelectSinglePolicyModal(modalViewModel)
                _showOverlayAction.Invoke()
                modal.ShowDialog()
                _hideOverlayAction.Invoke()
                If modalViewModel.DialogResult AndAlso modalViewModel.PolicyCollection.Count > 0 Then
                    Dim unitOfWork = GetUnitOfWork()
                    Dim patchGroupPolicy = (From x In unitOfWork.PatchGroupPolicies.GetAll
                               Where x.GroupID = SelectedGroup.groupID).FirstOrDefault
                    If modalViewModel.PolicyID = -1 Then
                        patchGroupPolicy.SoftwarePolicy = -1
                    Else
                        patchGroupPolicy.SoftwarePolicy = (From x In _installSoftwarePoliciesQueryable Where x.ID = modalViewModel.PolicyID Select x.ID).FirstOrDefault
                    End If

                    unitOfWork.PatchGroupPolicies.Update(patchGroupPolicy)
                    unitOfWork.CommitChanges(False)

                    RefreshDataAction()
                End If
            Case 2
                Dim modalViewModel As New SelectSinglePolicyModalViewModel("Reboot Policy", (From x In _rebootPoliciesQueryable Order By x.Name Select x).ToList, SelectedGroup.rebootID)
                Dim modal As New SelectSinglePolicyModal(modalViewModel)
                _showOverlayAction.Invoke()
                modal.ShowDialog()
                _hideOverlayAction.Invoke()
                If modalViewModel.DialogResult AndAlso modalViewModel.PolicyCollection.Count > 0 Then
                    Dim unitOfWork = GetUnitOfWork()
                    Dim patchGroupPolicy = (From x In unitOfWork.PatchGroupPolicies.GetAll
                               Where x.GroupID = SelectedGroup.groupID).FirstOrDefault
                    If modalViewModel.PolicyID = -1 Then
                        patchGroupPolicy.RebootPolicy = -1
                    Else
                        patchGroupPolicy.RebootPolicy = (From x In _rebootPoliciesQueryable Where x.ID = modalViewModel.PolicyID Select x.ID).FirstOrDefault
                    End If

                    unitOfWork.PatchGroupPolicies.Update(patchGroupPolicy)
                    unitOfWork.CommitChanges(False)

                    RefreshDataAction()
                End If
            Case 3
                ' Passes all approval policies sorted by name, together with the IDs currently
                ' linked to the group.
                Dim modalViewModel As New SelectMultiplePolicyModalViewModel("Approval Policy", (From x In _approvalPoliciesQueryable Order By x.Name Select x).ToList, (From x In _patchGroupApprovalPoliciesQueryable Where x.GroupID = SelectedGroup.groupID Select x.ApprovalPolicyID).ToList)
                Dim modal As New SelectMultiplePolicyModal(modalViewModel)
                Dim autoApprovalsGroup As New List(Of Integer)
                _showOverlayAction.Invoke()
                modal.ShowDialog()
                _hideOverlayAction.Invoke()
                ' Approval changes are saved only when ConfigEnabled holds the group-management
                ' permission.
                If modalViewModel.DialogResult AndAlso modalViewModel.PolicyCollection.Count > 0 AndAlso ConfigEnabled Then
                    Dim unitOfWork = GetUnitOfWork()
                    Dim changed As Boolean = False
                    ' newValues holds the approval IDs currently stored for the group, and
                    ' newAutoApprovals the IDs picked in the modal. The delete and add loops below
                    ' compare the two lists.
                    Dim patchGroupApprovalPolicyCollection = (From x In unitOfWork.PatchGroupApprovalPolicies.GetAll Where x.GroupID = SelectedGroup.groupID).ToList
                    Dim newValues As List(Of Integer) = (From x In patchGroupApprovalPolicyCollection Select x.ApprovalPolicyID).ToList
                    Dim newAutoApprovals As List(Of Integer) = (From y In modalViewModel.SelectedPolicies Select y.ID).ToList
                    ' Collects the computers with hotfix rows under the currently linked policies
                    ' before any link is deleted, so they can be reset later even if their policy
                    ' is removed. Example: linked IDs 4 and 9 build the IN list '4,9'. A query
                    ' failure is logged and leaves the list empty.
                    If newValues.Count > 0 Then
                        Try
                            Dim strb As New System.Text.StringBuilder
                            For Each Policy In newValues
                                strb.Append($"{Policy},")
                            Next
                            Using connection = New EvvaLinConnection.EvvaLinConnectionFactory().CreateConnection(objConfig)
                                Dim sql As String = $"SELECT DISTINCT `ComputerID` FROM `hotfix` hf  JOIN `patchapprovalsettings` pas ON pas.`hotfixid` = hf.`hotfixid` AND pas.`OS` = hf.`OS`  JOIN `patchgroupapprovalpolicies` pgap ON pas.`ApprovalPolicyID` = pgap.`ApprovalPolicyID`  WHERE pas.`ApprovalPolicyID` IN ({ strb.ToString.TrimEnd(",")});"
                                Dim results = connection.ExecuteQuery(sql)
                                If results.Tables.Count > 0 AndAlso results.Tables(0).Rows.Count > 0 Then
                                    For Each row As DataRow In results.Tables(0).Rows()
                                        autoApprovalsGroup.Add(Convert.ToInt32(row(0)))
                                    Next
                                End If
                            End Using

                        Catch ex As Exception
                            LogEvent($"Unable to update Hotfix Auto Approvals: {ex.Message}")
                        End Try
                    End If

                    ' Example: stored {1, 2} and selected {2, 3} delete the link for 1 and add one
                    ' for 3. Any add or delete sets changed.
                    For Each y In patchGroupApprovalPolicyCollection
                        If Not newAutoApprovals.Contains(y.ApprovalPolicyID) Then
                            unitOfWork.PatchGroupApprovalPolicies.Delete(y)
                            changed = True
                        End If
                    Next
                    For Each x In modalViewModel.SelectedPolicies
                        If Not newValues.Contains(x.ID) Then
                            Dim newPolicy As New EvvaLin.Data.Access.Models.PatchGroupApprovalPolicy
                            newPolicy.GroupID = SelectedGroup.groupID
                            newPolicy.GroupName = SelectedGroup.Names.Name
                            newPolicy.ApprovalPolicyID = x.ID
                            ' Strips leading asterisks so the stored name carries none.
                            ' LoadDetails adds a single '*' when it displays policies that require
                            ' approval.
                            newPolicy.PolicyName = x.Name.TrimStart("*")
                            newPolicy.SetBy = g_Permissions.User.Name
                            newPolicy.SetTime = DateTime.Now
                            newPolicy.ComputerLevelOverride = -1
                            unitOfWork.PatchGroupApprovalPolicies.Add(newPolicy)
                            changed = True
                        End If
                    Next
                    unitOfWork.CommitChanges(False)
                    ' Runs only when a row was added or deleted. selectedGroupId is captured first
                    ' so the task does not read SelectedGroup later. Task.Run returns at once, so
                    ' an exception thrown inside the task is not caught by this Try but shown by
                    ' a continuation on the UI thread; the Try covers only scheduling and the dialog.
                    If changed Then
                        Try
                            Dim selectedGroupId As Integer = SelectedGroup.groupID
                            Task.Run(Sub()
                                         Dim factory = New EvvaLinConnection.EvvaLinConnectionFactory()
                                         Dim commandResults As Integer = modPatch.GroupRefresh(factory, Nothing)
                                         ' PatchApprovalResetByComputers receives the computers
                                         ' collected under the old approval links, and
                                         ' PatchApprovalResetByGroup receives the group's ID as it
                                         ' is now.
                                         modPatch.PatchApprovalResetByComputers(autoApprovalsGroup, factory, Nothing)
                                         modPatch.PatchApprovalResetByGroup(selectedGroupId, factory, Nothing)
                                         modPatch.PatchRefresh(factory, Nothing)
                                         ' Checked only after the reset and refresh calls have
                                         ' run, so a zero count from GroupRefresh does not stop
                                         ' them; it only turns the finished task into a faulted
                                         ' one.
                                         If commandResults = 0 Then
                                             Throw New TimeoutException("Group Auto join Command was not gathered by the automation server. The automation Server may need to be restarted.")
                                         End If
                                     End Sub).ContinueWith(Sub(t) DialogService.ShowDialog(t.Exception.GetBaseException().Message, "Error"), System.Threading.CancellationToken.None, TaskContinuationOptions.OnlyOnFaulted, TaskScheduler.FromCurrentSynchronizationContext())
                            ' Shown right after scheduling, without waiting for the task.
                            DialogService.ShowDialog("Issued command to Database Agent. Please wait 60 seconds for the command to execute.", "Sent Command")
                        Catch ex As Exception
                            LogEvent($"Unable to update Hotfix Auto Approvals: {ex.Message}")
                        End Try
                    End If
                    RefreshDataAction()
                End If
        End Select
        ' Runs for every option, whether saved or not. FirstOrDefault yields Nothing if the group
        ' has gone, and the setter ignores Nothing.
        SelectedGroup = GroupCollection.Where(Function(x As PatchManagerModels.GroupListItem) x.groupID = targetGroupId).FirstOrDefault
    End Sub

    Private _addExistingGroup As New RelayCommand(AddressOf AddExistingGroupAction)
    Public ReadOnly Property AddExistingGroupCommand As Windows.Input.ICommand
        Get
            Return _addExistingGroup
        End Get
    End Property
    ''' <summary>
    ''' Links an existing group by adding only a PatchGroupPolicy row. Unlike NewGroupAction, it
    ''' creates no master group and inserts no computers.
    ''' </summary>
    Private Sub AddExistingGroupAction(Optional prop As Object = Nothing)
        Dim modalViewModel As New SelectGroupModalViewModel(_unitOfWorkFactory)
        Dim modal As New SelectGroupModal(modalViewModel)
        _showOverlayAction.Invoke()
        modal.ShowDialog()
        _hideOverlayAction.Invoke()
        If modalViewModel.DialogResult AndAlso modalViewModel.SelectedGroup IsNot Nothing Then
            ' IsSelectable False marks a group that has already been added; it is rejected with a
            ' message.
            If modalViewModel.SelectedGroup.IsSelectable = False Then
                DialogService.ShowDialog("The selected group has already been added, please select a different group.", "Invalid Operation:")
            Else
                Dim unitOfWork = GetUnitOfWork()
                Dim patchGroupPolicy As New EvvaLin.Data.Access.Models.PatchGroupPolicy
                patchGroupPolicy.GroupID = modalViewModel.SelectedGroup.Id
                patchGroupPolicy.GroupName = modalViewModel.SelectedGroup.Name
                patchGroupPolicy.InstallPolicy = -1
                patchGroupPolicy.SoftwarePolicy = -1
                patchGroupPolicy.RebootPolicy = -1
                patchGroupPolicy.ComputerLevelOverride = -1
                ' Membership follows the group's own auto-join setting. Any AutoJoinScript above 0
                ' gives 0, which LoadDetails shows as Autojoin; anything else gives 1, shown as
                ' Manual. A missing master group row yields 0 from FirstOrDefault, and so
                ' membership 1.
                If (From x In GetUnitOfWork.MasterGroups.GetAll
                    Where x.GroupID = modalViewModel.SelectedGroup.Id
                    Select x.AutoJoinScript).FirstOrDefault > 0 Then
                    patchGroupPolicy.Membership = 0
                Else
                    patchGroupPolicy.Membership = 1
                End If
                ' Uses the same priority rule as NewGroupAction: one above the highest cached
                ' priority, or 0 for an empty list.
                If GroupCollection.Count > 0 Then
                    patchGroupPolicy.Priority = (From y In _patchGroupPoliciesQueryable
                                   Order By y.Priority Descending
                                   Select y.Priority + 1).FirstOrDefault()
                Else
                    patchGroupPolicy.Priority = 0
                End If
                unitOfWork.PatchGroupPolicies.Add(patchGroupPolicy)

                unitOfWork.CommitChanges(False)

                g_Audit.AuditAction("New Patching Group was added", 167, patchGroupPolicy.GroupID, objdbfrm, "", "", "")

                RefreshDataAction()
            End If
        End If
    End Sub

    Private _moveUp As New RelayCommand(AddressOf MoveUpAction)
    Public ReadOnly Property MoveUpCommand As Windows.Input.ICommand
        Get
            Return _moveUp
        End Get
    End Property
    ''' <summary>
    ''' Works only while no search text is entered, and never for the group already at index 0,
    ''' which BuildGroupCollection's descending sort makes the highest priority. It swaps priorities
    ''' with the next higher group.
    ''' </summary>
    Private Sub MoveUpAction(Optional prop As Object = Nothing)
        If SearchText = "" Then
            Dim unitOfWork = GetUnitOfWork()
            If GroupCollection.ToList.FindIndex(Function(x As PatchManagerModels.GroupListItem) x.groupID = SelectedGroup.groupID) <> 0 Then

                Dim policyCollection = From y In unitOfWork.PatchGroupPolicies.GetAll
                               Order By y.Priority
                               Select y
                ' The selected group's row comes first and its nearest higher neighbour second, as
                ' long as priorities are distinct. Example: A 5, B 3 (selected), C 2 sorted
                ' ascending and filtered to >= 3 gives B then A; the swap leaves B at 5 and A at
                ' 3, moving B up one row.
                Dim matchingPolicies = (From y In policyCollection
                                       Where y.Priority >= SelectedGroup.priority).Take(2).ToList()
                Dim priority = matchingPolicies(0).Priority
                Dim targetGroupId As Integer = SelectedGroup.groupID
                matchingPolicies(0).Priority = matchingPolicies(1).Priority
                matchingPolicies(1).Priority = priority
                unitOfWork.PatchGroupPolicies.Update(matchingPolicies(0))
                unitOfWork.PatchGroupPolicies.Update(matchingPolicies(1))
                unitOfWork.CommitChanges(False)

                ' The refresh selects index 0, so the moved group is selected again by its
                ' captured ID.
                RefreshDataAction()
                SelectedGroup = GroupCollection.Where(Function(x As PatchManagerModels.GroupListItem) x.groupID = targetGroupId).FirstOrDefault
            End If
        End If
    End Sub

    Private _moveDown As New RelayCommand(AddressOf MoveDownAction)
    Public ReadOnly Property MoveDownCommand As Windows.Input.ICommand
        Get
            Return _moveDown
        End Get
    End Property
    ''' <summary>
    ''' Mirrors MoveUpAction: a descending sort filtered to priorities at or below the selected one
    ''' pairs the group with its next lower neighbour. Example: A 5, B 3 (selected), C 2 gives B
    ''' then C, and the swap leaves B at 2 and C at 3. This path does not check SearchText, and it
    ''' excludes the last index instead of index 0.
    ''' </summary>
    Private Sub MoveDownAction(Optional prop As Object = Nothing)
        Dim unitOfWork = GetUnitOfWork()
        If GroupCollection.ToList.FindIndex(Function(x As PatchManagerModels.GroupListItem) x.groupID = SelectedGroup.groupID) <> GroupCollection.Count - 1 Then

            Dim policyCollection = From y In unitOfWork.PatchGroupPolicies.GetAll
                               Order By y.Priority Descending
                               Select y
            Dim matchingPolicies = (From y In policyCollection
                                   Where y.Priority <= SelectedGroup.priority).Take(2).ToList()
            Dim priority = matchingPolicies(0).Priority
            Dim targetGroupId As Integer = SelectedGroup.groupID
            matchingPolicies(0).Priority = matchingPolicies(1).Priority
            matchingPolicies(1).Priority = priority
            unitOfWork.PatchGroupPolicies.Update(matchingPolicies(0))
            unitOfWork.PatchGroupPolicies.Update(matchingPolicies(1))
            unitOfWork.CommitChanges(False)

            RefreshDataAction()
            SelectedGroup = GroupCollection.Where(Function(x As PatchManagerModels.GroupListItem) x.groupID = targetGroupId).FirstOrDefault
        End If

    End Sub

    Private _openEdit As New RelayCommand(AddressOf OpenEditAction)
    Public ReadOnly Property OpenEditCommand As Windows.Input.ICommand
        Get
            Return _openEdit
        End Get
    End Property
    ''' <summary>
    ''' A Nothing parameter does nothing. Options 0 to 2 pass the host the position of the group's
    ''' current policy in the same filtered, name-sorted list that ChangePolicyAction shows;
    ''' FindIndex gives -1 when the ID is -1 or missing. Option 3 edits the group's name and
    ''' membership.
    ''' </summary>
    Private Sub OpenEditAction(Optional prop As Object = Nothing)
        If prop IsNot Nothing Then
            Dim option_ As Integer = CType(prop, Integer)
            Select Case option_
                Case 0
                    Dim policyIndex = (From x In _installSoftwarePoliciesQueryable Order By x.Name Where x.IsThirdParty = False).ToList.FindIndex(Function(z As EvvaLin.Data.Access.Models.InstallSoftwarePolicy) z.ID = SelectedGroup.installID)
                    _openInstallAction.Invoke(policyIndex)
                Case 1
                    Dim policyIndex = (From x In _installSoftwarePoliciesQueryable Order By x.Name Where x.IsThirdParty = True).ToList.FindIndex(Function(z As EvvaLin.Data.Access.Models.InstallSoftwarePolicy) z.ID = SelectedGroup.softwareID)
                    _openSoftwareAction.Invoke(policyIndex)
                Case 2
                    Dim policyIndex = (From x In _rebootPoliciesQueryable Order By x.Name).ToList.FindIndex(Function(z As EvvaLin.Data.Access.Models.RebootPolicy) z.ID = SelectedGroup.rebootID)
                    _openRebootAction.Invoke(policyIndex)
                Case 3
                    Dim targetMasterGroup = (From x In GetUnitOfWork().MasterGroups.GetAll
                                             Where x.GroupID = SelectedGroup.groupID).FirstOrDefault
                    Dim showAuto As Boolean = False
                    ' Without a matching master group row, the edit is refused with the
                    ' permissions message.
                    If targetMasterGroup IsNot Nothing Then
                        Dim modalViewModel As New MembershipModalViewModel(_unitOfWorkFactory, True, SelectedGroup)
                        Dim modal As New MembershipModal(modalViewModel)
                        _showOverlayAction.Invoke()
                        modal.ShowDialog()
                        ' Saves only name or population changes. The policy row and, for a rename,
                        ' the master group row share one unit of work and one commit.
                        If modalViewModel.DialogResult = True Then
                            If modalViewModel.PopulationChanged OrElse modalViewModel.NameChanged Then
                                Dim unitOfWork = GetUnitOfWork()

                                Dim patchGroupPolicy = (From x In unitOfWork.PatchGroupPolicies.GetAll
                              Where x.GroupID = SelectedGroup.groupID).FirstOrDefault
                                If modalViewModel.PopulationChanged Then
                                    patchGroupPolicy.Membership = modalViewModel.PopulationType
                                    showAuto = True
                                End If
                                If modalViewModel.NameChanged Then
                                    Dim masterGroup = (From x In unitOfWork.MasterGroups.GetAll
                                  Where x.GroupID = SelectedGroup.groupID).FirstOrDefault
                                    ' Keeps everything up to and including the last dot and
                                    ' replaces only the final segment: 'Patching.Servers' renamed
                                    ' to 'Web' becomes 'Patching.Web'. A name without a dot is
                                    ' replaced whole.
                                    If masterGroup.FullName.Contains(".") Then
                                        masterGroup.FullName = masterGroup.FullName.Substring(0, masterGroup.FullName.LastIndexOf(".") + 1)
                                        masterGroup.FullName = masterGroup.FullName & modalViewModel.Name
                                    Else
                                        masterGroup.FullName = modalViewModel.Name
                                    End If
                                    masterGroup.Name = modalViewModel.Name
                                    patchGroupPolicy.GroupName = modalViewModel.Name
                                    unitOfWork.MasterGroups.Update(masterGroup)
                                    showAuto = True
                                End If
                                unitOfWork.PatchGroupPolicies.Update(patchGroupPolicy)
                                unitOfWork.CommitChanges(False)
                                ' Captured before RefreshDataAction moves the selection to index
                                ' 0, then used to select the edited group again, which reloads its
                                ' details.
                                Dim targetGroupId As Integer = SelectedGroup.groupID
                                RefreshDataAction()
                                SelectedGroup = GroupCollection.Where(Function(x As PatchManagerModels.GroupListItem) x.groupID = targetGroupId).FirstOrDefault
                            End If
                        End If
                        ' Show trigger of auto approval action if autojoin chnaged
                        If modalViewModel.PopulationType = 0 Then
                            ' This block runs whether or not the dialog was confirmed. It rebuilds
                            ' the text the same way LoadDetails does, and compares it with the
                            ' text shown before, so a different sensor also triggers the reset.
                            Dim oldVal = PopulationDetail
                            PopulationDetail = "Autojoin"
                            Dim sensor = (From x In GetUnitOfWork.MasterGroups.GetAll
                                        Where x.GroupID = SelectedGroup.groupID
                                        Select x.AutoJoinScript).FirstOrDefault
                            PopulationDetail &= " - " & (From x In GetUnitOfWork.SensorChecks.GetAll()
                                        Where x.SensID = sensor
                                        Select x.Name).FirstOrDefault
                            If oldVal <> PopulationDetail Then showAuto = True
                        End If
                        ' AutoJoinAction runs on the thread pool and only logs its failures. The
                        ' notice is shown without waiting for it.
                        If showAuto Then
                            Task.Run(New Action(AddressOf AutoJoinAction))
                            DialogService.ShowDialog($"This will reset automatic approvals on the affected devices. Please wait 60 seconds for changes to take effect.", "Notice")
                        End If
                        ' The overlay shown before the modal stays up until any notice above is
                        ' dismissed.
                        _hideOverlayAction.Invoke()
                    Else
                        DialogService.ShowDialog("Insufficient Permissions to edit this group", "Insufficient Permissions")
                    End If

            End Select
        End If
    End Sub

    Private _openApprovalEdit As New RelayCommand(AddressOf OpenApprovalEditAction)
    Public ReadOnly Property OpenApprovalEditCommand As Windows.Input.ICommand
        Get
            Return _openApprovalEdit
        End Get
    End Property
    ''' <summary>
    ''' Public, unlike the other handlers. Nothing is ignored, and any other parameter must convert
    ''' to Integer; the result goes to the host's approval editor unchanged.
    ''' </summary>
    Public Sub OpenApprovalEditAction(Optional prop As Object = Nothing)
        If prop IsNot Nothing Then
            Dim index As Integer = CType(prop, Integer)
            _openApprovalAction.Invoke(index)
        End If
    End Sub

    Private _cancel As New RelayCommand(AddressOf CancelAction)
    Public ReadOnly Property CancelCommand As Windows.Input.ICommand
        Get
            Return _cancel
        End Get
    End Property
    Private Sub CancelAction(Optional prop As Object = Nothing)
        _backAction.Invoke()
    End Sub
#End Region

    Sub StoreColumnAction(sender As Object, e As Windows.Input.MouseButtonEventArgs)
    End Sub

    ''' <summary>
    ''' Copies each row of the patch-group info view into a GroupListItem, highest priority first.
    ''' The IDs and priority drive the logic, and the names and policy names are for display. A
    ''' failure is logged and leaves the previous GroupCollection in place.
    ''' </summary>
    Private Sub BuildGroupCollection()
        Try
            Dim patchGroupInfoCollection = (From x In GetUnitOfWork().V_PatchGroupInfos.GetAll
                Order By x.Priority Descending).ToList

            Dim groupList As New List(Of PatchManagerModels.GroupListItem)

            Dim groupItem As PatchManagerModels.GroupListItem
            For Each patchGroupInfoItem In patchGroupInfoCollection
                groupItem = New PatchManagerModels.GroupListItem
                groupItem.groupID = patchGroupInfoItem.GroupID
                groupItem.membership = patchGroupInfoItem.Membership
                groupItem.priority = patchGroupInfoItem.Priority
                groupItem.installID = patchGroupInfoItem.InstallPolicy
                groupItem.softwareID = patchGroupInfoItem.SoftwarePolicy
                groupItem.rebootID = patchGroupInfoItem.RebootPolicy
                groupItem.Names = New PatchManagerModels.GroupNamesItem
                groupItem.Names.Name = patchGroupInfoItem.GroupName
                groupItem.Names.FullName = patchGroupInfoItem.FullName
                ' These display names feed the "not set" checks in the SelectedGroup setter.
                groupItem.InstallPolicy = patchGroupInfoItem.InstallPolicyName
                groupItem.SoftwarePolicy = patchGroupInfoItem.SoftWarePolicyName
                groupItem.RebootPolicy = patchGroupInfoItem.RebootPolicyName
                groupItem.ApprovalPolicies = patchGroupInfoItem.ApprovalPolicies
                groupList.Add(groupItem)
            Next
            ' Assigned once after the loop, so bindings see one replacement instead of one change
            ' per item.
            GroupCollection = New ObjectModel.ObservableCollection(Of PatchManagerModels.GroupListItem)(groupList)
        Catch ex As Exception
            LogEvent("Error loading groups in patch manager: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Fills every bound detail property for SelectedGroup from the cached queryables plus a few
    ''' fresh unit-of-work lookups, and must only run with SelectedGroup set. An exception is logged
    ''' and leaves the properties that were already set.
    ''' </summary>
    Private Sub LoadDetails()
        ' The wait result is ignored, so after 15 seconds the load goes ahead even if the event
        ' was never set. Reset keeps the event unsignaled for the rest of the load.
        _approvalsEvent.WaitOne(15000)
        _approvalsEvent.Reset()
        Try
            GroupDetailsVisibility = Visibility.Visible
            If SelectedGroup.membership = 0 Then
                PopulationDetail = "Autojoin"
                ' When no sensor check matches the group's AutoJoinScript, FirstOrDefault gives
                ' Nothing, and VB concatenation leaves the text as "Autojoin - ".
                Dim sensor = (From x In GetUnitOfWork.MasterGroups.GetAll
                              Where x.GroupID = SelectedGroup.groupID
                              Select x.AutoJoinScript).FirstOrDefault
                PopulationDetail &= " - " & (From x In GetUnitOfWork.SensorChecks.GetAll()
                                             Where x.SensID = sensor
                                             Select x.Name).FirstOrDefault
            Else
                PopulationDetail = "Manual"
            End If

            Dim installPolicy As EvvaLin.Data.Access.Models.InstallSoftwarePolicy = Nothing
            ' installID -1 skips the lookup, and an ID missing from the cache also leaves
            ' installPolicy as Nothing; both cases end in "Not Set".
            If SelectedGroup.installID <> -1 Then installPolicy = (From x In _installSoftwarePoliciesQueryable Where x.ID = SelectedGroup.installID).FirstOrDefault
            If installPolicy IsNot Nothing Then
                InstallName = installPolicy.Name
                InstallUpdate = GetDescription(CType(installPolicy.UpdateMode, WindowsUpdateAgentModes))
                InstallOptions = New ObjectModel.ObservableCollection(Of PatchManagerModels.CheckItem)
                ' Adds one row per option position from 0 to 2, labelled by the matching
                ' InstallPolicyOptions description and marked Yes when CheckBit reports that
                ' position in the policy's Options.
                For install As Integer = 0 To 2
                    Dim inst As New PatchManagerModels.CheckItem
                    If CheckBit(install, installPolicy.Options) Then
                        inst.Check = PatchManagerModels.CheckItem.GroupOptionCheck.Yes
                    Else
                        inst.Check = PatchManagerModels.CheckItem.GroupOptionCheck.No
                    End If
                    inst.OptionName = GetDescription(CType(install, InstallPolicyOptions))
                    InstallOptions.Add(inst)
                Next
                ' A custom schedule is split into months, a date or day list, and a time range.
                ' Any other schedule fits into the single InstallSchedule line.
                If installPolicy.Day = DayOptions.Custom Then
                    InstallScheduleCustomInfoVisibility = Visibility.Visible
                    InstallSchedule = GetDescription(CType(installPolicy.Day, DayOptions))
                    InstallScheduleMonth = GenerateSelectedMonths(installPolicy.MonthlyOccurrence)
                    ' CustomAction Dates lists calendar dates plus an optional last-day note. Any
                    ' other CustomAction lists the custom days for the policy's Occurrence.
                    If CType(installPolicy.CustomAction, CustomActionTypes) = CustomActionTypes.Dates Then
                        InstallDateTitle = "Date: "
                        InstallScheduleDate = GenerateSelectedDates(installPolicy.Dates)
                        If installPolicy.LastDay Then
                            InstallScheduleDate = InstallScheduleDate & ", Last Day of the Month"
                        End If
                    Else
                        InstallDateTitle = "Day: "
                        InstallScheduleDate = GenerateSelectedDays(installPolicy.Occurrence, installPolicy.CustomDays)
                    End If
                    ' The StartTime description is parsed as a DateTime and moved forward by the
                    ' hours that DurationOptions gives for the policy's Duration. Example: a start
                    ' of 22:00 and 3 hours give "1:00 AM" with an en-US short-time "t" format;
                    ' only the time of day prints, so an end past midnight shows as morning. An
                    ' unparseable description throws, which ends the load in the Catch.
                    Dim sTime As DateTime = Convert.ToDateTime(GetDescription(CType(installPolicy.StartTime, StartTime)))
                    sTime = sTime.AddHours(DurationOptions(installPolicy.Duration))
                    InstallScheduleTime = GetDescription(CType(installPolicy.StartTime, StartTime)) & " - " & sTime.ToString("t")
                ElseIf installPolicy.Day <> DayOptions.None Then
                    Dim sTime As DateTime = Convert.ToDateTime(GetDescription(CType(installPolicy.StartTime, StartTime)))
                    sTime = sTime.AddHours(DurationOptions(installPolicy.Duration))
                    InstallSchedule = "Every " & GetDescription(CType(installPolicy.Day, DayOptions)) & " At " & GetDescription(CType(installPolicy.StartTime, StartTime)) & " - " & sTime.ToString("t")
                    InstallScheduleCustomInfoVisibility = Visibility.Collapsed
                Else
                    InstallSchedule = GetDescription(CType(installPolicy.Day, DayOptions))
                    InstallScheduleCustomInfoVisibility = Visibility.Collapsed
                End If
                InstallDetailsVisibility = Visibility.Visible
            Else
                ' Only the name and panel visibility change here; the other install properties
                ' keep the previous group's values behind the collapsed panel.
                InstallName = "Not Set"
                InstallDetailsVisibility = Visibility.Collapsed
            End If

            ' SoftwareEnabled comes from licensing. Without it the third-party section shows "-"
            ' whatever the group's softwareID is.
            If SoftwareEnabled = False Then
                SoftwareName = "-"
                SoftwareDetailsVisibility = Visibility.Collapsed
            Else
                Dim softwarePolicy As EvvaLin.Data.Access.Models.InstallSoftwarePolicy = Nothing
                If SelectedGroup.softwareID <> -1 Then softwarePolicy = (From x In _installSoftwarePoliciesQueryable Where x.ID = SelectedGroup.softwareID).FirstOrDefault
                If softwarePolicy IsNot Nothing Then
                    SoftwareName = softwarePolicy.Name
                    SoftwareSchedule = GetDescription(CType(softwarePolicy.Day, DayOptions))
                    SoftwareOptions = New ObjectModel.ObservableCollection(Of PatchManagerModels.CheckItem)
                    ' Option position 7 marks a manual schedule: the schedule reads "Not Set", the
                    ' manual text is shown, and no option rows are added.
                    If CheckBit(7, softwarePolicy.Options) Then
                        SoftwareSchedule = "Not Set"
                        SoftwareManualScheduleTextVisibility = Visibility.Visible
                    Else
                        ' Uses the same three-row pattern as the install options, labelled from
                        ' SoftwarePolicyOptions.
                        For software As Integer = 0 To 2
                            Dim soft As New PatchManagerModels.CheckItem
                            If CheckBit(software, softwarePolicy.Options) Then
                                soft.Check = PatchManagerModels.CheckItem.GroupOptionCheck.Yes
                            Else
                                soft.Check = PatchManagerModels.CheckItem.GroupOptionCheck.No
                            End If
                            soft.OptionName = GetDescription(CType(software, SoftwarePolicyOptions))
                            SoftwareOptions.Add(soft)
                        Next
                        If softwarePolicy.Day = DayOptions.Custom Then
                            SoftwareManualScheduleTextVisibility = Visibility.Collapsed
                            SoftwareScheduleCustomInfoVisibility = Visibility.Visible
                            SoftwareSchedule = GetDescription(CType(softwarePolicy.Day, DayOptions))
                            SoftwareScheduleMonth = GenerateSelectedMonths(softwarePolicy.MonthlyOccurrence)
                            If CType(softwarePolicy.CustomAction, CustomActionTypes) = CustomActionTypes.Dates Then
                                SoftwareDateTitle = "Date: "
                                SoftwareScheduleDate = GenerateSelectedDates(softwarePolicy.Dates)
                                If softwarePolicy.LastDay Then
                                    SoftwareScheduleDate = SoftwareScheduleDate & ", Last Day of the Month"
                                End If
                            Else
                                SoftwareDateTitle = "Day: "
                                SoftwareScheduleDate = GenerateSelectedDays(softwarePolicy.Occurrence, softwarePolicy.CustomDays)
                            End If
                            Dim sTime As DateTime = Convert.ToDateTime(GetDescription(CType(softwarePolicy.StartTime, StartTime)))
                            sTime = sTime.AddHours(DurationOptions(softwarePolicy.Duration))
                            SoftwareScheduleTime = GetDescription(CType(softwarePolicy.StartTime, StartTime)) & " - " & sTime.ToString("t")
                        ElseIf softwarePolicy.Day <> DayOptions.None Then
                            Dim sTime As DateTime = Convert.ToDateTime(GetDescription(CType(softwarePolicy.StartTime, StartTime)))
                            sTime = sTime.AddHours(DurationOptions(softwarePolicy.Duration))
                            SoftwareSchedule = "Every " & GetDescription(CType(softwarePolicy.Day, DayOptions)) & " At " & GetDescription(CType(softwarePolicy.StartTime, StartTime)) & " - " & sTime.ToString("t")
                            SoftwareScheduleCustomInfoVisibility = Visibility.Collapsed
                            SoftwareManualScheduleTextVisibility = Visibility.Collapsed
                        Else
                            SoftwareSchedule = GetDescription(CType(softwarePolicy.Day, DayOptions))
                            SoftwareScheduleCustomInfoVisibility = Visibility.Collapsed
                            SoftwareManualScheduleTextVisibility = Visibility.Collapsed
                        End If
                        SoftwareDetailsVisibility = Visibility.Visible
                    End If
                Else
                    SoftwareName = "Not Set"
                    SoftwareDetailsVisibility = Visibility.Collapsed
                    SoftwareManualScheduleTextVisibility = Visibility.Collapsed
                End If
            End If


            Dim rebootPolicy As EvvaLin.Data.Access.Models.RebootPolicy = Nothing
            If SelectedGroup.rebootID <> -1 Then rebootPolicy = (From x In _rebootPoliciesQueryable Where x.ID = SelectedGroup.rebootID).FirstOrDefault
            If rebootPolicy IsNot Nothing Then
                RebootName = rebootPolicy.Name
                RebootMode = GetDescription(CType(rebootPolicy.RebootMode, RebootModes))

                RebootOptions = New ObjectModel.ObservableCollection(Of PatchManagerModels.CheckItem)
                ' Reboot policies have two option positions, 0 and 1.
                For reboot As Integer = 0 To 1
                    Dim rebo As New PatchManagerModels.CheckItem
                    If CheckBit(reboot, rebootPolicy.Options) Then
                        rebo.Check = PatchManagerModels.CheckItem.GroupOptionCheck.Yes
                    Else
                        rebo.Check = PatchManagerModels.CheckItem.GroupOptionCheck.No
                    End If
                    rebo.OptionName = GetDescription(CType(reboot, RebootPolicyOptions))
                    RebootOptions.Add(rebo)
                Next
                ' Codes 0 to 3 map to fixed texts. Any other code matches no case and leaves
                ' RebootAction as it was.
                Select Case rebootPolicy.RebootAction
                    Case 0
                        RebootAction = "Suppress Reboot and Alert"
                    Case 1
                        ' The extension is (ExtendReboot + 1) × 10 minutes, so ExtendReboot 0
                        ' gives 10 minutes and 2 gives 30.
                        Dim time = ((rebootPolicy.ExtendReboot + 1) * 10)
                        RebootAction = "After patch installation the reboot window is extended " & time & " minutes"
                    Case 2
                        RebootAction = "Scheduled reboot window"
                    Case 3
                        RebootAction = "Disable reboot window, issue reboot when patching is complete."
                End Select
                ' Only the scheduled-window action, code 2, shows a reboot schedule, built the
                ' same way as the install schedule.
                If rebootPolicy.RebootAction = 2 Then
                    RebootScheduleVisibility = Visibility.Visible
                    RebootSchedule = GetDescription(CType(rebootPolicy.Day, DayOptions))
                    If rebootPolicy.Day = DayOptions.Custom Then
                        RebootScheduleCustomInfoVisibility = Visibility.Visible
                        RebootSchedule = GetDescription(CType(rebootPolicy.Day, DayOptions))
                        RebootScheduleMonth = GenerateSelectedMonths(rebootPolicy.MonthlyOccurrence)
                        If CType(rebootPolicy.CustomAction, CustomActionTypes) = CustomActionTypes.Dates Then
                            RebootDateTitle = "Date: "
                            RebootScheduleDate = GenerateSelectedDates(rebootPolicy.Dates)
                            If rebootPolicy.LastDay Then
                                RebootScheduleDate = RebootScheduleDate & ", Last Day of the Month"
                            End If
                        Else
                            RebootDateTitle = "Day: "
                            RebootScheduleDate = GenerateSelectedDays(rebootPolicy.Occurrence, rebootPolicy.CustomDays)
                        End If
                        Dim sTime As DateTime = Convert.ToDateTime(GetDescription(CType(rebootPolicy.StartTime, StartTime)))
                        sTime = sTime.AddHours(DurationOptions(rebootPolicy.Duration))
                        RebootScheduleTime = GetDescription(CType(rebootPolicy.StartTime, StartTime)) & " - " & sTime.ToString("t")
                    ElseIf rebootPolicy.Day <> DayOptions.None Then
                        Dim sTime As DateTime = Convert.ToDateTime(GetDescription(CType(rebootPolicy.StartTime, StartTime)))
                        sTime = sTime.AddHours(DurationOptions(rebootPolicy.Duration))
                        RebootSchedule = "Every " & GetDescription(CType(rebootPolicy.Day, DayOptions)) & " At " & GetDescription(CType(rebootPolicy.StartTime, StartTime)) & " - " & sTime.ToString("t")
                        RebootScheduleCustomInfoVisibility = Visibility.Collapsed
                    Else
                        RebootSchedule = GetDescription(CType(rebootPolicy.Day, DayOptions))
                        RebootScheduleCustomInfoVisibility = Visibility.Collapsed
                    End If
                Else
                    RebootScheduleVisibility = Visibility.Collapsed
                End If

                RebootDetailsVisibility = Visibility.Visible
            Else
                RebootName = "Not Set"
                RebootDetailsVisibility = Visibility.Collapsed
            End If


            ' Approval links come from the cached queryable, sorted by policy name. Each entry
            ' then checks RequiresApproval through a fresh unit of work.
            Dim patchGroupApprovalPolicy = (From x In _patchGroupApprovalPoliciesQueryable
                                            Where x.GroupID = SelectedGroup.groupID
                                            Order By x.PolicyName).ToList

            ApprovalList = New ObjectModel.ObservableCollection(Of PatchManagerModels.ApprovalListItem)
            If patchGroupApprovalPolicy.Count > 0 Then
                For Each item In patchGroupApprovalPolicy
                    Dim approvalItem As New PatchManagerModels.ApprovalListItem
                    approvalItem.ID = item.ApprovalPolicyID
                    ' A link whose approval policy row is missing makes this property read throw,
                    ' which ends LoadDetails in the Catch below.
                    If (From x In GetUnitOfWork.ApprovalPolicies.GetAll
                        Where x.ID = item.ApprovalPolicyID).FirstOrDefault.RequiresApproval Then
                        approvalItem.Name = "*" & item.PolicyName
                        ' Insert(0) puts policies that need approval first but reverses their name
                        ' order: A and B that both require approval end up as "*B", "*A", followed
                        ' by the others in name order.
                        ApprovalList.Insert(0, approvalItem)
                    Else
                        approvalItem.Name = item.PolicyName
                        ApprovalList.Add(approvalItem)
                    End If

                Next
                ApprovalDetailsVisibility = Visibility.Visible
                EmptyApprovalDetailsVisibility = Visibility.Collapsed
            Else
                ApprovalDetailsVisibility = Visibility.Collapsed
                EmptyApprovalDetailsVisibility = Visibility.Visible
            End If

            ' GroupType 3 marks a group created on this page (see NewGroupAction). Other types,
            ' including 0 when no row matches, get the linked label and the unlink wording.
            If (From x In GetUnitOfWork().MasterGroups.GetAll()
                Where x.GroupID = SelectedGroup.groupID
                Select x.GroupType).FirstOrDefault <> 3 Then
                LinkedLabelVisibility = Windows.Visibility.Visible
                RemoveName = "Unlink Group"
            Else
                LinkedLabelVisibility = Windows.Visibility.Hidden
                RemoveName = "Remove Group"
            End If
        Catch ex As Exception
            LogEvent("An error occured in PatchManagerGroupsViewModel while performing LoadDetails. Message: " & ex.Message)
        End Try
        ' Outside the Try, so a failed load still releases the next waiter.
        _approvalsEvent.Set()
    End Sub
    ''' <summary>
    ''' Called through Task.Run from OpenEditAction. Queues database agent command 19, waits until
    ''' that row is gone, clears automatically set approvals for the group's computers, then queues
    ''' command 22. Every error, including the timeout, is only logged.
    ''' </summary>
    Private Sub AutoJoinAction()
        Try
            ' Read when the background work starts, so a selection change made in the meantime
            ' changes which group is reset.
            Dim targetGroupId As Integer = SelectedGroup.groupID
            Dim factory = New EvvaLinConnection.EvvaLinConnectionFactory()

            Using connection = factory.CreateConnection(objConfig)
                ' INSERT IGNORE turns a unique-key collision into a no-op instead of an error.
                Dim params As String = "INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (""19"",""Patchmanager Group Update"");"
                connection.ExecuteQuery(params)
                params = "SELECT * FROM `dbaseagentcontrol` WHERE `command`=19 and `parameters` = 'Patchmanager Group Update';"
                ' Counts polls, not seconds: 60 polls 5 seconds apart give up after about 300
                ' seconds. The loop ends early once the query returns no rows.
                Dim timeout As Integer = 60
                While EvvaLinCommon.SqlHelper.IsDataSetPopulated(connection.ExecuteQuery(params)) AndAlso
                    timeout > 0
                    System.Threading.Thread.Sleep(5000)
                    timeout -= 1
                End While
                ' Sets approved and stage to 0 on hotfix rows for computers listed under the group
                ' in subgroupwchildren. Only rows whose approval setting, under one of the group's
                ' approval policies, was set by "Auto" are changed, and the setting's OS must
                ' match or be empty.
                params = $"UPDATE hotfix hf JOIN `subgroupwchildren` sg ON sg.GroupID={targetGroupId} AND hf.computerid=sg.computerid  JOIN `patchgroupapprovalpolicies` pgap ON pgap.GroupID = sg.GroupID  JOIN Patchapprovalsettings pas ON pas.hotfixid=hf.hotfixid AND pas.ApprovalPolicyID = pgap.approvalpolicyID  SET hf.approved = 0, hf.stage=0  WHERE pas.setby=""Auto"" AND (hf.os=pas.os or pas.os = '');"
                connection.ExecuteNonQuery(params)

                ' The second command row uses code 22 and a parameter string built by
                ' modDBaseHelper.CheckString.
                params = "INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (" & 22 & "," &
                    modDBaseHelper.CheckString("2", ");", True)
                connection.ExecuteNonQuery(params)

                ' The timeout is checked only after the reset and the second command have run. The
                ' exception goes to the Catch below and is logged.
                If timeout = 0 Then
                    Throw New TimeoutException("Group Auto join Command was not gathered by the automation server. The automation Server may need to be restarted.")
                End If

            End Using
        Catch ex As Exception
            LogEvent($"Unable to update Hotfix Auto Approvals: {ex.Message}")
        End Try

    End Sub

    ''' <summary>
    ''' Each call asks the factory for a unit of work. Actions that write keep the result in a
    ''' local, so their Add, Update, Delete and CommitChanges calls go through one instance; one-off
    ''' reads call this inline.
    ''' </summary>
    Private Function GetUnitOfWork() As EvvaLin.Data.Access.Interfaces.IUnitOfWork
        Return _unitOfWorkFactory.CreateUnitOfWork()
    End Function

    ''' <summary>
    ''' Empty, because each command commits its own unit of work when it runs.
    ''' </summary>
    Public Overrides Sub SaveChanges()
    End Sub

    ''' <summary>
    ''' Forces a full reload, including permissions and licensing, through
    ''' AfterInitialCreationSetup.
    ''' </summary>
    Public Sub Refresh()
        AfterInitialCreationSetup(True)
    End Sub
End Class
End Namespace
