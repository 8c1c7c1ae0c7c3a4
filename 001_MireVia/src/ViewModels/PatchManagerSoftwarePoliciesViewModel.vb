' Backs a WPF page for editing third-party software update policies: it lists them by name, loads
' one into bindable fields, validates and saves it, and can add, duplicate or remove policies. A
' policy is read into many properties whose setters mark the page as changed unless `_loading` is
' set. `SelectedPolicy` is an index shared by the name list and `_softwarePoliciesID`. A new
' unsaved policy exists only in memory with ID -1 and is appended as the last list item until it
' is saved or discarded. Navigation calls `ShowPolicy`, which offers to save pending edits before
' loading the next policy.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports System.Text.RegularExpressions
Imports System.Windows
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Services
Imports MireVia.PatchManagerModels

Namespace ViewModels
    Public Class PatchManagerSoftwarePoliciesViewModel
        Inherits PageViewModelBase
        ''' <summary>
        ''' Shown in AppliedTo when no group uses the policy; RemovePolicyAction and BuildAppliedTo
        ''' also compare against this exact text to tell "no groups" from a real group list.
        ''' </summary>
        Private Const NO_GROUPS As String = "This policy isn't applied to any patching groups"
        ''' <summary>
        ''' While True, property setters neither set ChangeEnabled nor flip bits in _optionsMask, so
        ''' filling the form from a stored policy is not mistaken for user edits.
        ''' </summary>
        Private _loading As Boolean = True
        Private _unitOfWorkFactory As IUnitOfWorkFactory
        ''' <summary>
        ''' Captured once during setup and enumerated again by each BuildAppliedTo call to find the
        ''' groups that reference the current policy.
        ''' </summary>
        Private _patchGroupPoliciesQueryable As IQueryable(Of PatchGroupPolicy)
        ''' <summary>
        ''' Policy IDs in the same order as SoftwarePolicyNameList, so SelectedPolicy indexes both;
        ''' e.g. IDs [2, 5] with names ["A", "B"] means index 1 is policy 5. A pending ID -1 item is
        ''' appended to the name list only.
        ''' </summary>
        Private _softwarePoliciesID As List(Of Integer)
        Private _currentPolicy As New InstallSoftwarePolicy
        ''' <summary>
        ''' Option flags of the policy being edited; each option setter updates its own bit position
        ''' here, and this value is written to Options on save.
        ''' </summary>
        Private _optionsMask As Integer
        ''' <summary>
        ''' 0 when DatesAction was last chosen and 1 for DaysAction, matching the CustomAction
        ''' values ShowPolicy reads back.
        ''' </summary>
        Private _selectedCustomAction As Integer
        ''' <summary>
        ''' Declared before the child view models so it already holds a delegate when their field
        ''' initializers run; VB runs field initializers in declaration order.
        ''' </summary>
        Private _setChanges As New Action(AddressOf SetChanges)
        Private _backAction As Action
        Private _showOverlayAction As Action
        Private _hideOverlayAction As Action
        Private _showLoadAction As Action
        Private _hideLoadAction As Action
        Private _initialSetupNeeded As Boolean
        ''' <summary>
        ''' Set for the length of a save so the ShowPolicy call made during the save does not ask
        ''' "Save pending changes?" again while `changes` is still True.
        ''' </summary>
        Private saveThreadActive As Boolean

        Sub New(ByRef UnitOfWorkFactory As IUnitOfWorkFactory, backAction As Action, showOverlayAction As Action, hideOverlayAction As Action, showLoad As Action, hideLoad As Action)
            _unitOfWorkFactory = UnitOfWorkFactory

            _backAction = backAction
            _showOverlayAction = showOverlayAction
            _hideOverlayAction = hideOverlayAction
            _showLoadAction = showLoad
            _hideLoadAction = hideLoad
            _initialSetupNeeded = True
        End Sub

        ''' <summary>
        ''' Runs the first time, or again when refresh is True, loading only policies with
        ''' IsThirdParty set. Names are sorted, and the ID list and the display list are built from
        ''' the same ordered sequence so they stay index-aligned. The policy argument is an index
        ''' into that list, not an ID. The whole load happens under _loading, so the final
        ''' ChangeEnabled = False leaves the page clean.
        ''' </summary>
        Sub AfterInitialCreationSetup(Optional refresh As Boolean = False, Optional policy As Integer = 0)
            If _initialSetupNeeded OrElse refresh Then
                Dim softPol = GetUnitOfWork.InstallSoftwarePolicies.GetAll.Where(Function(i) i.IsThirdParty)

                Dim disTags = (From c In softPol
                              Select New With {Key .SoftwareID = c.ID, Key .Name = c.Name}).ToList().OrderBy(Function(a) a.Name).Select(Function(a) New Tuple(Of Integer, String)(a.SoftwareID, a.Name))

                ' IDs and names come from the same sorted tuples, which keeps each position in
                ' both lists pointing at the same policy.
                _softwarePoliciesID = (From t In disTags Select t.Item1).ToList
                Dim software = (From t In disTags Order By t.Item2).ToList

                SoftwarePolicyNameList = New ObservableCollection(Of PolicyListItem)(From i In software Select New PolicyListItem(i.Item1, i.Item2))

                _patchGroupPoliciesQueryable = GetUnitOfWork.PatchGroupPolicies.GetAll

                ' Keeps ValidateSchedule and the other setters below from marking the page dirty.
                _loading = True

                ' With no third-party policies there is nothing to show, so the form keeps its
                ' defaults and only the schedule check runs.
                If _softwarePoliciesID.Count > 0 Then
                    SelectedPolicy = policy
                    ShowPolicy()
                End If

                ValidateSchedule()

                ConfigEnabled = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.AdminPatchSchedulesEdit)

                _loading = False
                ChangeEnabled = False

                _hideLoadAction.Invoke()
                _initialSetupNeeded = False
            End If
        End Sub

        Private _softwarePolicyNameList As ObservableCollection(Of PolicyListItem)

        ''' <summary>
        ''' Replacing the list counts as a change outside loading, so RefreshPolicyList calls made
        ''' outside _loading also set ChangeEnabled.
        ''' </summary>
        Public Property SoftwarePolicyNameList As ObservableCollection(Of PolicyListItem)
            Get
                Return _softwarePolicyNameList
            End Get
            Set(value As ObservableCollection(Of PolicyListItem))
                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_softwarePolicyNameList, value)
            End Set
        End Property

        Private _selectedPolicy As Integer
        ''' <summary>
        ''' An index into SoftwarePolicyNameList and _softwarePoliciesID, not a policy ID; callers
        ''' convert IDs with FindIndex after each refresh because the sort order can move a policy.
        ''' </summary>
        Public Property SelectedPolicy As Integer
            Get
                Return _selectedPolicy
            End Get
            Set(value As Integer)
                SetProperty(_selectedPolicy, value)
            End Set
        End Property

        Private _name As String
        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_name, value)
            End Set
        End Property

#Region "Uptime"

        Private _uptime As String
        Public Property Uptime As String
            Get
                Return _uptime
            End Get
            Set(value As String)
                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_uptime, value)
            End Set
        End Property

#End Region

#Region "CVSS"

        Private _cvss As String
        Public Property CVSS As String
            Get
                Return _cvss
            End Get
            Set(value As String)
                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_cvss, value)
            End Set
        End Property

#End Region

#Region "Prompt Interval"

        Private _promptInterval As String
        Public Property PromptInterval As String
            Get
                Return _promptInterval
            End Get
            Set(value As String)
                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_promptInterval, value)
            End Set
        End Property

#End Region

#Region "Reboot Deadline"

        Private _rebootDeadline As String
        Public Property RebootDeadline As String
            Get
                Return _rebootDeadline
            End Get
            Set(value As String)
                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_rebootDeadline, value)
            End Set
        End Property

#End Region

#Region "Update Message"

        Private _updateMessage As String
        Public Property UpdateMessage As String
            Get
                Return _updateMessage
            End Get
            Set(value As String)
                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_updateMessage, value)
            End Set
        End Property

#End Region

        Private _shouldFocusPolicyName As Boolean
        Public Property ShouldFocusPolicyName As Boolean
            Get
                Return _shouldFocusPolicyName
            End Get
            Set(value As Boolean)
                SetProperty(_shouldFocusPolicyName, value)
            End Set
        End Property

        Private _shouldFocusPolicyUptime As Boolean
        Public Property ShouldFocusPolicyUptime As Boolean
            Get
                Return _shouldFocusPolicyUptime
            End Get
            Set(value As Boolean)
                SetProperty(_shouldFocusPolicyUptime, value)
            End Set
        End Property

        Private _appliedTo As String
        Public Property AppliedTo As String
            Get
                Return _appliedTo
            End Get
            Set(value As String)
                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_appliedTo, value)
            End Set
        End Property

        Private _scheduleError As String
        Public Property ScheduleError As String
            Get
                Return _scheduleError
            End Get
            Set(value As String)
                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_scheduleError, value)
            End Set
        End Property

        Private _selectedDay As Integer
        Public Property SelectedDay As Integer
            Get
                Return _selectedDay
            End Get
            Set(value As Integer)
                ' 8 is the value that shows the custom-days panel, and ValidateSchedule checks the
                ' calendar or day-selection rules for it.
                If value = 8 Then
                    CustomDaysVisibility = Visibility.Visible
                Else
                    CustomDaysVisibility = Visibility.Collapsed
                End If

                ' The value is stored before ValidateSchedule runs because validation reads
                ' SelectedDay.
                SetProperty(_selectedDay, value)
                ValidateSchedule()

                If Not _loading Then
                    ChangeEnabled = True
                End If
            End Set
        End Property

        ''' <summary>
        ''' The names of the DayOptions enum members, in declaration order, for the day picker.
        ''' </summary>
        Public ReadOnly Property DayOptionTitles As List(Of String)
            Get
                Return [Enum].GetNames(GetType(DayOptions)).ToList
            End Get
        End Property

        Private _selectedTime As Integer
        Public Property SelectedTime As Integer
            Get
                Return _selectedTime
            End Get
            Set(value As Integer)
                ' The duration index is read before the duration list is rebuilt for the new start
                ' time, then reapplied so the list swap does not lose the chosen duration.
                Dim oldVal As Integer = _selectedDuration
                DurationTitles = GenerateDurationList(GetTime(value))
                SelectedDuration = oldVal

                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_selectedTime, value)
            End Set
        End Property

        Public ReadOnly Property TimeTitles As List(Of String)
            Get
                Return MireVia.modEnums.GetDescriptionList(GetType(StartTime))
            End Get
        End Property

        Private _selectedDuration As Integer
        Public Property SelectedDuration As Integer
            Get
                Return _selectedDuration
            End Get
            Set(value As Integer)
                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_selectedDuration, value)
            End Set
        End Property

        Private _durationTitles As List(Of String)
        Public Property DurationTitles As List(Of String)
            Get
                Return _durationTitles
            End Get
            Set(value As List(Of String))
                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_durationTitles, value)
            End Set
        End Property

        Private _manualPolicy As Boolean
        ''' <summary>
        ''' Setting this also switches the schedule controls: a manual policy collapses them.
        ''' SavePolicyAction skips the schedule-error check for manual policies.
        ''' </summary>
        Public Property ManualPolicy As Boolean
            Get
                Return _manualPolicy
            End Get
            Set(value As Boolean)
                ' The mask is only changed on user edits; during loading, ShowPolicy copies
                ' Options into _optionsMask first, so changing the bit again would corrupt it.
                ' Position 7 is the same one ShowPolicy reads with CheckBit.
                If Not _loading Then
                    _optionsMask = ToggleOption(7, _optionsMask)
                End If

                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_manualPolicy, value)

                If value Then
                    ScheduleOptionsVisibility = Visibility.Collapsed
                Else
                    ScheduleOptionsVisibility = Visibility.Visible
                End If
            End Set
        End Property

        Private _wakeOption As Boolean
        Public Property WakeOption As Boolean
            Get
                Return _wakeOption
            End Get
            Set(value As Boolean)
                If Not _loading Then
                    _optionsMask = ToggleOption(0, _optionsMask)
                End If

                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_wakeOption, value)
            End Set
        End Property

        Private _restorePointOption As Boolean
        Public Property RestorePointOption As Boolean
            Get
                Return _restorePointOption
            End Get
            Set(value As Boolean)
                If Not _loading Then
                    _optionsMask = ToggleOption(1, _optionsMask)
                End If

                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_restorePointOption, value)
            End Set
        End Property

        Private _daytimePatchingOption As Boolean
        Public Property DaytimePatchingOption As Boolean
            Get
                Return _daytimePatchingOption
            End Get
            Set(value As Boolean)
                If Not _loading Then
                    _optionsMask = ToggleOption(2, _optionsMask)
                End If

                ' Visibility follows the value even while loading, so the daytime controls match
                ' the stored flag when a policy is displayed.
                If value Then
                    DaytimeOptionsVisibility = Visibility.Visible
                Else
                    DaytimeOptionsVisibility = Visibility.Collapsed
                End If

                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_daytimePatchingOption, value)
            End Set
        End Property

        Private _presentationModeOption As Boolean
        Public Property PresentationModeOption As Boolean
            Get
                Return _presentationModeOption
            End Get
            Set(value As Boolean)
                If Not _loading Then
                    _optionsMask = ToggleOption(3, _optionsMask)
                End If

                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_presentationModeOption, value)
            End Set
        End Property

        Private _uptimeOption As Boolean
        Public Property UptimeOption As Boolean
            Get
                Return _uptimeOption
            End Get
            Set(value As Boolean)
                If Not _loading Then
                    _optionsMask = ToggleOption(4, _optionsMask)
                End If

                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_uptimeOption, value)
            End Set
        End Property

        Private _doNotDeployOption As Boolean
        Public Property DoNotDeployOption As Boolean
            Get
                Return _doNotDeployOption
            End Get
            Set(value As Boolean)
                If Not _loading Then
                    _optionsMask = ToggleOption(5, _optionsMask)
                End If

                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_doNotDeployOption, value)
            End Set
        End Property

        Private _cvssOption As Boolean
        Public Property CVSSOption As Boolean
            Get
                Return _cvssOption
            End Get
            Set(value As Boolean)
                If Not _loading Then
                    _optionsMask = ToggleOption(6, _optionsMask)
                End If

                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_cvssOption, value)
            End Set
        End Property

        Private _datesAction As Boolean
        ''' <summary>
        ''' Choosing date-based custom scheduling records action 0 and rechecks the schedule. A
        ''' False value leaves _selectedCustomAction unchanged because the paired DaysAction setter
        ''' records its own value.
        ''' </summary>
        Public Property DatesAction As Boolean
            Get
                Return _datesAction
            End Get
            Set(value As Boolean)
                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_datesAction, value)
                If value Then
                    _selectedCustomAction = 0
                End If
                ValidateSchedule()
            End Set
        End Property

        Private _daysAction As Boolean
        Public Property DaysAction As Boolean
            Get
                Return _daysAction
            End Get
            Set(value As Boolean)
                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_daysAction, value)
                If value Then
                    _selectedCustomAction = 1
                End If
                ValidateSchedule()
            End Set
        End Property

        ''' <summary>
        ''' The calendar, day-selection and month child view models get the same SetChanges
        ''' callback, so any edit inside them marks the page changed and revalidates the schedule.
        ''' </summary>
        Private _calendarVM As New CalendarViewModel(_setChanges)

        Public Property CalendarVM As CalendarViewModel
            Get
                Return _calendarVM
            End Get
            Set(value As CalendarViewModel)
                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_calendarVM, value)
            End Set
        End Property

        Private _daySelectionVM As New DaySelectionViewModel(_setChanges)
        Public Property DaySelectionVM As DaySelectionViewModel
            Get
                Return _daySelectionVM
            End Get
            Set(value As DaySelectionViewModel)
                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_daySelectionVM, value)
            End Set
        End Property

        Private _monthSelectorVM As New MonthSelectorViewModel(_setChanges)
        Public Property MonthSelectorVM As MonthSelectorViewModel
            Get
                Return _monthSelectorVM
            End Get
            Set(value As MonthSelectorViewModel)
                If Not _loading Then
                    ChangeEnabled = True
                End If

                SetProperty(_monthSelectorVM, value)
            End Set
        End Property

        Private _customDaysVisibility As Visibility = Visibility.Collapsed
        Public Property CustomDaysVisibility As Visibility
            Get
                Return _customDaysVisibility
            End Get
            Set(value As Visibility)
                SetProperty(_customDaysVisibility, value)
            End Set
        End Property

        Private _daytimeOptionsVisibility As Visibility = Visibility.Collapsed
        Public Property DaytimeOptionsVisibility As Visibility
            Get
                Return _daytimeOptionsVisibility
            End Get
            Set(value As Visibility)
                SetProperty(_daytimeOptionsVisibility, value)
            End Set
        End Property

        Private _policyOptionsVisibility As Visibility = Visibility.Collapsed
        Public Property PolicyOptionsVisibility As Visibility
            Get
                Return _policyOptionsVisibility
            End Get
            Set(value As Visibility)
                SetProperty(_policyOptionsVisibility, value)
            End Set
        End Property

        ''' <summary>
        ''' Starts Hidden rather than Collapsed; SavePolicyAction only refuses to save when this is
        ''' Visible on a non-manual policy.
        ''' </summary>
        Private _scheduleErrorVisibility As Visibility = Visibility.Hidden
        Public Property ScheduleErrorVisibility As Visibility
            Get
                Return _scheduleErrorVisibility
            End Get
            Set(value As Visibility)
                SetProperty(_scheduleErrorVisibility, value)
            End Set
        End Property

        Private _scheduleOptionsVisibility As Visibility = Visibility.Collapsed
        Public Property ScheduleOptionsVisibility As Visibility
            Get
                Return _scheduleOptionsVisibility
            End Get
            Set(value As Visibility)
                SetProperty(_scheduleOptionsVisibility, value)
            End Set
        End Property

        Private _configEnabled As Boolean
        Public Property ConfigEnabled As Boolean
            Get
                Return _configEnabled
            End Get
            Set(value As Boolean)
                SetProperty(_configEnabled, value)
            End Set
        End Property

        Private _changeEnabled As Boolean
        ''' <summary>
        ''' Also copies the value into the `changes` flag that the save prompts test.
        ''' </summary>
        Public Property ChangeEnabled As Boolean
            Get
                Return _changeEnabled
            End Get
            Set(value As Boolean)
                changes = value

                If value Then
                    ' Cancel is offered only for a saved policy: an unsaved new policy (ID -1) has
                    ' no stored version to revert to.
                    If _currentPolicy.ID = -1 Then
                        CancelEnabled = False
                    Else
                        CancelEnabled = True
                    End If
                Else
                    CancelEnabled = False
                End If

                SetProperty(_changeEnabled, value)
            End Set
        End Property

        Private _cancelEnabled As Boolean = False
        Public Property CancelEnabled As Boolean
            Get
                Return _cancelEnabled
            End Get
            Set(value As Boolean)
                SetProperty(_cancelEnabled, value)
            End Set
        End Property

        Public Property DialogService As IDialogService = New DialogService

        Private _loadPolicy As RelayCommand = New RelayCommand(New Action(Of Object)(AddressOf LoadPolicyAction))

        Public ReadOnly Property LoadPolicyCommand As ICommand
            Get
                Return _loadPolicy
            End Get
        End Property

        ''' <summary>
        ''' Reloads the selected policy from the database, going through ShowPolicy's save prompt
        ''' when edits are pending.
        ''' </summary>
        Private Sub LoadPolicyAction(prop As Object)
            _loading = True
            ShowPolicy()
            _loading = False
        End Sub

        Private _savePolicy As RelayCommand = New RelayCommand(New Action(Of Object)(AddressOf SavePolicyAction))
        Public ReadOnly Property SavePolicyCommand As ICommand
            Get
                Return _savePolicy
            End Get
        End Property

        ''' <summary>
        ''' Validates the form, then inserts a new policy (ID -1) or updates the existing one.
        ''' NoRefresh is True when the save was triggered by a navigation prompt; the selection is
        ''' then left for the caller to restore instead of jumping to the saved policy. Each failed
        ''' check shows a dialog and returns with nothing written.
        ''' </summary>
        Private Sub SavePolicyAction(prop As Object, Optional NoRefresh As Boolean = False)
            ShouldFocusPolicyUptime = False
            ' Uptime must be digits only. If the uptime option is off, bad or non-positive input
            ' is replaced by "0" instead of being rejected; e.g. "12a" with UptimeOption off is
            ' saved as 0.
            If Uptime.Length <= 0 OrElse Regex.Matches(Uptime, "[\D]").Count > 0 Then
                If UptimeOption Then
                    _showOverlayAction.Invoke()
                    DialogService.ShowDialog("Invalid value for uptime minutes.", "Policy Save Error")
                    _hideOverlayAction.Invoke()
                    ShouldFocusPolicyUptime = True

                    Return
                Else
                    Uptime = "0"
                End If
            ElseIf CInt(Uptime) <= 0 Then
                If UptimeOption Then
                    _showOverlayAction.Invoke()
                    DialogService.ShowDialog("Uptime minutes must be greater than zero.", "Policy Save Error")
                    _hideOverlayAction.Invoke()
                    ShouldFocusPolicyUptime = True

                    Return
                Else
                    Uptime = "0"
                End If
            End If

            ShouldFocusPolicyName = False
            If Name.Trim.Length <= 0 Then
                _showOverlayAction.Invoke()
                DialogService.ShowDialog("Name cannot be blank.", "Policy Save Error")
                _hideOverlayAction.Invoke()
                ShouldFocusPolicyName = True

                Return
            Else
                ' Names are compared exactly against the listed policies; a match is only a
                ' conflict when it belongs to a different policy, so re-saving a policy under its
                ' own name passes.
                Dim ExistingName = (From p In SoftwarePolicyNameList Where p.Name = Name).FirstOrDefault

                If ExistingName IsNot Nothing AndAlso ExistingName.ID <> _currentPolicy.ID Then
                    _showOverlayAction.Invoke()
                    DialogService.ShowDialog("A policy already exists with this name.", "Policy Save Error")
                    _hideOverlayAction.Invoke()
                    ShouldFocusPolicyName = True

                    Return
                ElseIf SoftwarePolicyNameList.Count = 0 OrElse (ScheduleErrorVisibility = Visibility.Visible AndAlso Not ManualPolicy) Then
                    _showOverlayAction.Invoke()
                    DialogService.ShowDialog("Issue saving policy. Make sure there are no errors with policy settings.", "Policy Save Error")
                    _hideOverlayAction.Invoke()

                    Return
                End If
            End If

            ' ID -1 marks the in-memory policy made by AddPolicyAction, which has to be inserted
            ' rather than updated.
            If _currentPolicy.ID = -1 Then
                With _currentPolicy
                    _showLoadAction.Invoke()
                    ' Set before the first later step that can call ShowPolicy, so that the nested
                    ' call does not prompt again.
                    saveThreadActive = True

                    .Name = Name
                    .Options = _optionsMask
                    .CustomAction = _selectedCustomAction
                    .Dates = CalendarVM.SelectedDays
                    .LastDay = CalendarVM.LastDay
                    .Occurrence = DaySelectionVM.Occurences
                    .CustomDays = DaySelectionVM.Days
                    .Day = SelectedDay
                    .StartTime = SelectedTime
                    .Duration = SelectedDuration
                    .MonthlyOccurrence = MonthSelectorVM.SelectedMonths

                    ' ValidateInteger shows its own dialog and hides the overlay and loading
                    ' indicator on failure, so this branch's Else only has to clear
                    ' saveThreadActive.
                    If ValidateInteger(Uptime, "Uptime") AndAlso ValidateInteger(PromptInterval, "Prompt Interval") AndAlso
                        ValidateInteger(RebootDeadline, "Reboot Deadline") Then

                        .Uptime = Convert.ToInt32(Uptime)
                        .PromptInterval = Convert.ToInt32(PromptInterval)
                        .RebootDeadline = Convert.ToInt32(RebootDeadline)
                        .SoftwareUpdateMessage = UpdateMessage
                        ' The text needs a digit run somewhere and must parse as Double; the
                        ' second TryParse writes the value into the policy's CVSS property, which
                        ' VB passes ByRef through a temporary copy.
                        If CVSS IsNot Nothing AndAlso Regex.IsMatch(CVSS, "\d+(\.\d+)?") AndAlso Double.TryParse(CVSS, Nothing) Then
                            Double.TryParse(CVSS, .CVSS)
                        Else
                            _showOverlayAction.Invoke()
                            DialogService.ShowDialog("Invalid value CVSS.", "Policy Save Error")
                            _hideLoadAction.Invoke()
                            _hideOverlayAction.Invoke()
                            saveThreadActive = False
                            Return
                        End If
                        ' Nothing for an Integer ID is 0, which clears the -1 placeholder before
                        ' the policy is added.
                        .ID = Nothing
                        Dim repo = GetUnitOfWork()
                        repo.InstallSoftwarePolicies.Add(_currentPolicy)
                        repo.CommitChanges()
                        g_Audit.AuditAction("New Third Party Update Policy was added", 156, _currentPolicy.ID, objdbfrm)

                        RefreshPolicyList()
                        If Not NoRefresh Then
                            ' After the refresh the list order may change, so the new policy's
                            ' index is looked up by the ID it holds after CommitChanges.
                            SelectedPolicy = _softwarePoliciesID.FindIndex(Function(c As Integer) c = _currentPolicy.ID)
                        End If
                        ' Reloads the stored policy into the form; saveThreadActive is still True
                        ' here, so ShowPolicy does not ask to save again.
                        ShowPolicy()
                        ChangeEnabled = False
                        saveThreadActive = False
                        _hideLoadAction.Invoke()
                    Else
                        saveThreadActive = False
                    End If
                End With
            Else
                With _currentPolicy
                    _showLoadAction.Invoke()
                    saveThreadActive = True

                    .Name = Name
                    .Options = _optionsMask
                    .CustomAction = _selectedCustomAction
                    .Dates = CalendarVM.SelectedDays
                    .LastDay = CalendarVM.LastDay
                    .Occurrence = DaySelectionVM.Occurences
                    .CustomDays = DaySelectionVM.Days
                    .Day = SelectedDay
                    .StartTime = SelectedTime
                    .Duration = SelectedDuration
                    .MonthlyOccurrence = MonthSelectorVM.SelectedMonths
                    .SoftwareUpdateMessage = UpdateMessage

                    If ValidateInteger(Uptime, "Uptime") AndAlso ValidateInteger(PromptInterval, "Prompt Interval") AndAlso
                        ValidateInteger(RebootDeadline, "Reboot Deadline") Then

                        .Uptime = Convert.ToInt32(Uptime)
                        .PromptInterval = Convert.ToInt32(PromptInterval)
                        .RebootDeadline = Convert.ToInt32(RebootDeadline)
                        .SoftwareUpdateMessage = UpdateMessage
                        If CVSS IsNot Nothing AndAlso Regex.IsMatch(CVSS, "\d+(\.\d+)?") AndAlso Double.TryParse(CVSS, Nothing) Then
                            Double.TryParse(CVSS, .CVSS)
                        Else
                            _showOverlayAction.Invoke()
                            DialogService.ShowDialog("Invalid value CVSS.", "Policy Save Error")
                            _hideOverlayAction.Invoke()
                            _hideLoadAction.Invoke()
                            saveThreadActive = False
                            Return
                        End If

                        SavePolicyWOrk(NoRefresh, _currentPolicy)
                    Else
                        saveThreadActive = False
                    End If
                End With
            End If
        End Sub

        Private _cancel As RelayCommand = New RelayCommand(New Action(Of Object)(AddressOf CancelAction))
        Public ReadOnly Property CancelCommand As ICommand
            Get
                Return _cancel
            End Get
        End Property

        ''' <summary>
        ''' Clearing ChangeEnabled first clears `changes`, so ShowPolicy reloads the stored values
        ''' without offering to save the edits being discarded.
        ''' </summary>
        Private Sub CancelAction(prop As Object)
            ChangeEnabled = False
            LoadPolicyAction(Nothing)
        End Sub

        Private _addPolicy As RelayCommand = New RelayCommand(New Action(Of Object)(AddressOf AddPolicyAction))
        Public ReadOnly Property AddPolicyCommand As ICommand
            Get
                Return _addPolicy
            End Get
        End Property

        ''' <summary>
        ''' Creates an unsaved policy with ID -1, appends it to the name list and selects it.
        ''' Pending edits are offered for saving first, and any earlier placeholder is removed so at
        ''' most one ID -1 item is listed.
        ''' </summary>
        Private Sub AddPolicyAction(prop As Object)
            _loading = True

            If changes And Not saveThreadActive Then
                _showOverlayAction.Invoke()
                If DialogService.ShowDialog("Save pending changes?", "Save Changes", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
                    SavePolicyAction(Nothing, True)
                End If
                ' Clearing the flag here stops ShowNewPolicy from asking the same question again.
                ChangeEnabled = False
                If SoftwarePolicyNameList.Last.ID = -1 Then
                    SoftwarePolicyNameList.RemoveAt(SoftwarePolicyNameList.Count - 1)
                End If
                _hideOverlayAction.Invoke()
            End If

            ShouldFocusPolicyName = False

            Dim policyNames = (From n In SoftwarePolicyNameList Select n.Name).ToList

            Dim newPolicyNameNumber As Integer = 1

            ' Picks the lowest unused number; e.g. if "...Policy 1" and "...Policy 2" are listed,
            ' the new name ends in 3.
            While policyNames.Contains("New Third Party Update Policy " + newPolicyNameNumber.ToString)
                newPolicyNameNumber += 1
            End While

            Dim TempInstallPolicy As New InstallSoftwarePolicy
            _currentPolicy = TempInstallPolicy
            _currentPolicy.Name = "New Third Party Update Policy " + newPolicyNameNumber.ToString
            _currentPolicy.IsThirdParty = True
            ' Default monthly-occurrence mask for a new policy, shown by MonthSelectorVM until
            ' changed.
            _currentPolicy.MonthlyOccurrence = 8190
            _currentPolicy.ID = -1

            Dim NewNamePolicyItem As PolicyListItem =
                New PolicyListItem(-1, _currentPolicy.Name)
            SoftwarePolicyNameList.Add(NewNamePolicyItem)

            ' The placeholder is not in _softwarePoliciesID, so that list's count is the
            ' placeholder's index; e.g. with 3 saved policies it sits at index 3.
            SelectedPolicy = _softwarePoliciesID.Count
            ' ShowPolicy cannot be used here because it returns early for an ID -1 item and would
            ' otherwise load from the database.
            ShowNewPolicy()

            ShouldFocusPolicyName = True
            CancelEnabled = False
            _loading = False
        End Sub

        Private _duplicatePolicy As RelayCommand = New RelayCommand(New Action(Of Object)(AddressOf DuplicatePolicyAction))
        Public ReadOnly Property DuplicatePolicyCommand As ICommand
            Get
                Return _duplicatePolicy
            End Get
        End Property

        ''' <summary>
        ''' Saves the current policy object again under its name plus "-Copy", then reselects it by
        ''' ID. It is refused while an unsaved new policy with changes is listed.
        ''' </summary>
        Private Sub DuplicatePolicyAction(prop As Object)
            If _softwarePoliciesID.Count > 0 Then
                If changes And SoftwarePolicyNameList.Last.ID = -1 Then
                    _showOverlayAction.Invoke()
                    DialogService.ShowDialog("Save new policy before duplication", "Attention")
                    _hideOverlayAction.Invoke()
                    Return
                End If

                _loading = True

                Dim repo = GetUnitOfWork()
                ' Names longer than 250 characters are cut to 250 before the suffix, e.g. a
                ' 260-character name becomes 255 characters.
                If _currentPolicy.Name.Length > 250 Then
                    _currentPolicy.Name = _currentPolicy.Name.Substring(0, 250) + "-Copy"
                Else
                    _currentPolicy.Name = _currentPolicy.Name + "-Copy"
                End If

                repo.InstallSoftwarePolicies.Add(_currentPolicy)
                repo.CommitChanges()

                RefreshPolicyList()

                SelectedPolicy = _softwarePoliciesID.FindIndex(Function(c As Integer) c = _currentPolicy.ID)
                _loading = False
            End If
        End Sub

        Private _removePolicy As RelayCommand = New RelayCommand(New Action(Of Object)(AddressOf RemovePolicyAction))
        Public ReadOnly Property RemovePolicyCommand As ICommand
            Get
                Return _removePolicy
            End Get
        End Property

        ''' <summary>
        ''' Removal is refused while AppliedTo lists any patching group. An unsaved placeholder is
        ''' just dropped from the list, and a stored policy is deleted and audited.
        ''' </summary>
        Private Sub RemovePolicyAction(prop As Object)

            ' Any AppliedTo text other than NO_GROUPS means BuildAppliedTo found at least one
            ' group.
            If AppliedTo IsNot Nothing AndAlso AppliedTo <> NO_GROUPS Then

                _showOverlayAction.Invoke()
                DialogService.ShowDialog("Cannot remove policy because it is applied to a patching group.", "Attention")
                _hideOverlayAction.Invoke()
                Return
            End If

            If _softwarePoliciesID.Count = 0 Then
                Return
            End If

            _showOverlayAction.Invoke()
            If DialogService.ShowDialog("Are you sure you want to remove the policy?", "Policy Remove Confirmation", IDialogService.DialogButtons.YesNo) =
               IDialogService.DialogResult.Yes Then

                _loading = True

                If SoftwarePolicyNameList.Last.ID = -1 Then
                    ChangeEnabled = False
                    SoftwarePolicyNameList.RemoveAt(SoftwarePolicyNameList.Count - 1)
                    SelectedPolicy = 0
                Else
                    Dim repo = GetUnitOfWork()
                    Dim ExistingPolicy As InstallSoftwarePolicy = (From c In repo.InstallSoftwarePolicies.GetAll Where c.ID = _currentPolicy.ID).FirstOrDefault

                    repo.InstallSoftwarePolicies.Delete(ExistingPolicy)
                    repo.CommitChanges()
                    g_Audit.AuditAction("Third Party Update Policy " + _currentPolicy.Name + " was removed", 162, _currentPolicy.ID, objdbfrm)

                    RefreshPolicyList()
                    ' If the removed policy was last, its index is now past the end and the
                    ' selection returns to the first policy; e.g. removing index 2 of 3 leaves
                    ' count 2, so index 0 is loaded. Otherwise the same index now holds the next
                    ' policy by name.
                    If SelectedPolicy > _softwarePoliciesID.Count - 1 Then
                        SelectedPolicy = 0
                        LoadPolicyAction(Nothing)
                    Else
                        ShowPolicy()
                    End If
                End If
                _loading = False
            End If
            _hideOverlayAction.Invoke()
        End Sub

        ''' <summary>
        ''' Loads the policy at SelectedPolicy into the form, after offering to save pending edits.
        ''' The order of the assignments matters: child view models are filled before SelectedDay so
        ''' its ValidateSchedule sees the new policy's schedule, and SelectedTime comes before
        ''' SelectedDuration because setting the time rebuilds the duration list.
        ''' </summary>
        Sub ShowPolicy()
            ' An ID -1 selection is the unsaved placeholder, which has no stored row to load and
            ' is already shown by ShowNewPolicy.
            If SelectedPolicy > -1 AndAlso SoftwarePolicyNameList.Count > 0 AndAlso SoftwarePolicyNameList(SelectedPolicy).ID = -1 Then
                Return
            Else
                _loading = True

                If changes And Not saveThreadActive Then
                    _showOverlayAction.Invoke()
                    If DialogService.ShowDialog("Save pending changes?", "Save Changes", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
                        ' The target ID is captured before saving because the save refreshes and
                        ' re-sorts the list; e.g. renaming "Alpha" to "Zeta" moves "Beta" from
                        ' index 1 to 0, and FindIndex restores the right selection.
                        Dim targetID As Integer = If(SelectedPolicy > -1 AndAlso SelectedPolicy < _softwarePoliciesID.Count, _softwarePoliciesID(SelectedPolicy), -1)
                        SavePolicyAction(Nothing, True)
                        If targetID <> -1 Then SelectedPolicy = _softwarePoliciesID.FindIndex(Function(c As Integer) c = targetID)
                        ' The save runs ShowPolicy, which clears _loading when it ends, so the
                        ' flag is set again before the load below.
                        _loading = True
                    End If
                    ' Any placeholder left after the prompt is discarded, whether it was saved
                    ' (the refresh replaced the list) or declined.
                    If SoftwarePolicyNameList.Last.ID = -1 Then
                        SoftwarePolicyNameList.RemoveAt(SoftwarePolicyNameList.Count - 1)
                    End If
                    _hideOverlayAction.Invoke()
                End If

                If (SelectedPolicy > -1) And (_softwarePoliciesID.Count > 0) Then
                    Dim policyID As Integer = _softwarePoliciesID(SelectedPolicy)
                    _currentPolicy = (From c In GetUnitOfWork.InstallSoftwarePolicies.GetAll Where c.ID = policyID) _
                        .FirstOrDefault

                    ' If no row matches the ID, FirstOrDefault gives Nothing and the property
                    ' reads below would fail.
                    PolicyOptionsVisibility = Visibility.Visible
                Else
                    _currentPolicy = New InstallSoftwarePolicy
                    PolicyOptionsVisibility = Visibility.Collapsed
                End If

                ' The mask is set before the option properties below, whose setters leave it alone
                ' while _loading is True.
                _optionsMask = _currentPolicy.Options

                Name = _currentPolicy.Name

                ' Only 0 and 1 change the radio state; any other stored value leaves both as they
                ' were.
                Select Case _currentPolicy.CustomAction
                    Case 0 : DatesAction = True
                    Case 1 : DaysAction = True
                End Select

                CalendarVM.SelectedDays = _currentPolicy.Dates
                ' OrigLastDay is set before LastDay so the calendar has the stored value to
                ' compare later edits against.
                CalendarVM.OrigLastDay = _currentPolicy.LastDay
                CalendarVM.LastDay = CalendarVM.OrigLastDay

                DaySelectionVM.Occurences = _currentPolicy.Occurrence
                DaySelectionVM.Days = _currentPolicy.CustomDays
                MonthSelectorVM.SelectedMonths = _currentPolicy.MonthlyOccurrence

                SelectedDay = _currentPolicy.Day
                SelectedTime = _currentPolicy.StartTime
                SelectedDuration = _currentPolicy.Duration
                Uptime = _currentPolicy.Uptime.ToString
                CVSS = _currentPolicy.CVSS.ToString
                PromptInterval = _currentPolicy.PromptInterval.ToString
                RebootDeadline = _currentPolicy.RebootDeadline.ToString
                UpdateMessage = _currentPolicy.SoftwareUpdateMessage

                WakeOption = CheckBit(0, _currentPolicy.Options)
                RestorePointOption = CheckBit(1, _currentPolicy.Options)
                DaytimePatchingOption = CheckBit(2, _currentPolicy.Options)
                PresentationModeOption = CheckBit(3, _currentPolicy.Options)
                UptimeOption = CheckBit(4, _currentPolicy.Options)
                DoNotDeployOption = CheckBit(5, _currentPolicy.Options)
                CVSSOption = CheckBit(6, _currentPolicy.Options)

                ManualPolicy = CheckBit(7, _currentPolicy.Options)

                BuildAppliedTo()

                ' The assignments above ran under _loading, but ChangeEnabled is cleared
                ' explicitly so the freshly loaded policy reads as unchanged.
                ChangeEnabled = False
                _loading = False
            End If
        End Sub

        ''' <summary>
        ''' Fills the form from the in-memory policy made by AddPolicyAction, in the same order as
        ''' ShowPolicy but without a database lookup.
        ''' </summary>
        Sub ShowNewPolicy()
            _loading = True

            If changes And Not saveThreadActive Then
                _showOverlayAction.Invoke()
                If DialogService.ShowDialog("Save pending changes?", "Save Changes", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
                    SavePolicyAction(Nothing, True)
                End If
                _hideOverlayAction.Invoke()
            End If

            _optionsMask = _currentPolicy.Options

            Name = _currentPolicy.Name

            Select Case _currentPolicy.CustomAction
                Case 0 : DatesAction = True
                Case 1 : DaysAction = True
            End Select

            CalendarVM.SelectedDays = _currentPolicy.Dates
            CalendarVM.OrigLastDay = _currentPolicy.LastDay
            CalendarVM.LastDay = CalendarVM.OrigLastDay

            DaySelectionVM.Occurences = _currentPolicy.Occurrence
            DaySelectionVM.Days = _currentPolicy.CustomDays
            MonthSelectorVM.SelectedMonths = _currentPolicy.MonthlyOccurrence

            SelectedDay = _currentPolicy.Day
            SelectedTime = _currentPolicy.StartTime
            SelectedDuration = _currentPolicy.Duration
            Uptime = _currentPolicy.Uptime.ToString
            CVSS = _currentPolicy.CVSS.ToString
            PromptInterval = _currentPolicy.PromptInterval.ToString
            RebootDeadline = _currentPolicy.RebootDeadline.ToString
            UpdateMessage = _currentPolicy.SoftwareUpdateMessage

            WakeOption = CheckBit(0, _currentPolicy.Options)
            RestorePointOption = CheckBit(1, _currentPolicy.Options)
            DaytimePatchingOption = CheckBit(2, _currentPolicy.Options)
            PresentationModeOption = CheckBit(3, _currentPolicy.Options)
            UptimeOption = CheckBit(4, _currentPolicy.Options)
            DoNotDeployOption = CheckBit(5, _currentPolicy.Options)
            CVSSOption = CheckBit(6, _currentPolicy.Options)

            ManualPolicy = CheckBit(7, _currentPolicy.Options)

            ' An unsaved policy cannot be referenced by any patching group, so the group query is
            ' skipped.
            AppliedTo = (NO_GROUPS)

            PolicyOptionsVisibility = Visibility.Visible

            ' Marks the new policy as pending, so Save is enabled and leaving the page or
            ' selecting another policy offers to save it.
            ChangeEnabled = True
            _loading = False
        End Sub

        ''' <summary>
        ''' Each call creates a separate unit of work, so reads and saves in this class never share
        ''' one; the save path updates the loaded policy object through a new instance.
        ''' </summary>
        Private Function GetUnitOfWork() As IUnitOfWork
            Return _unitOfWorkFactory.CreateUnitOfWork()
        End Function

        ''' <summary>
        ''' Builds a newline-separated, alphabetical list of the groups whose SoftwarePolicy equals
        ''' the current policy ID; e.g. groups "Servers" and "Labs" give "Labs" then "Servers" on
        ''' separate lines. It keeps NO_GROUPS when none match, and on any exception.
        ''' </summary>
        Sub BuildAppliedTo()
            AppliedTo = (NO_GROUPS)

            If _softwarePoliciesID.Count > 0 Then
                Try
                    Dim patchGroupNames As List(Of String) = (From c In _patchGroupPoliciesQueryable Where c.SoftwarePolicy = _currentPolicy.ID Select New With {c.GroupName}).ToList().Select(Function(c) c.GroupName).OrderBy(Function(c) c).ToList()

                    Dim newList As String = AppliedTo

                    For Each groupName As String In patchGroupNames
                        ' The first group name replaces the NO_GROUPS text instead of being
                        ' appended to it.
                        If newList = NO_GROUPS Then
                            newList = groupName
                        Else
                            newList += Environment.NewLine + groupName
                        End If
                    Next

                    AppliedTo = newList
                Catch ex As Exception
                    AppliedTo = NO_GROUPS
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Reloads third-party policies sorted by name in the same way as the initial setup, then
        ''' restores the previous index, not the previous ID, so callers that need a specific policy
        ''' look it up again with FindIndex.
        ''' </summary>
        Sub RefreshPolicyList()
            Dim selected As Integer = SelectedPolicy
            Dim softPol = GetUnitOfWork.InstallSoftwarePolicies.GetAll.Where(Function(i) i.IsThirdParty)

            Dim softwareTags = (From c In softPol
                          Select New With {Key .SoftwareID = c.ID, Key .Name = c.Name}).ToList().OrderBy(Function(a) a.Name).Select(Function(a) New Tuple(Of Integer, String)(a.SoftwareID, a.Name))

            _softwarePoliciesID = (From t In softwareTags Select t.Item1).ToList
            Dim software = (From t In softwareTags Order By t.Item2).ToList

            SoftwarePolicyNameList =
                New ObservableCollection(Of PolicyListItem)(From i In software Select New PolicyListItem(i.Item1, i.Item2))

            SelectedPolicy = selected
        End Sub

        ''' <summary>
        ''' Accepts only non-empty, digits-only text that fits in an Integer: "0" passes, "-5" and "
        ''' 5" fail on the digit check, and "99999999999" fails TryParse. On failure it shows the
        ''' error and hides both the overlay and the loading indicator.
        ''' </summary>
        Function ValidateInteger(input As String, inputSource As String) As Boolean
            If input.Length <= 0 OrElse Regex.Matches(input, "[\D]").Count > 0 OrElse Not Integer.TryParse(input, Nothing) Then
                _showOverlayAction.Invoke()
                DialogService.ShowDialog(String.Concat("Invalid value for ", inputSource, "."), "Policy Save Error")
                _hideOverlayAction.Invoke()
                _hideLoadAction.Invoke()
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Shows or hides the schedule error for the current day choice. It reads the backing
        ''' fields directly, so the result depends on the order in which ShowPolicy assigns the
        ''' properties.
        ''' </summary>
        Sub ValidateSchedule()
            If SelectedDay = 0 Then
                ScheduleErrorVisibility = Visibility.Visible
                ScheduleError = "The frequency for Days, Start Time and Duration must be selected in order to complete the schedule."
            ElseIf SelectedDay = 8 Then
                If _datesAction Then
                    ' AndAlso binds tighter than OrElse, so this is an error when (no dates and no
                    ' last day) or when no months are selected; e.g. LastDay set with months 0
                    ' still shows the error.
                    If _calendarVM.SelectedDays = 0 AndAlso Not _calendarVM.LastDay OrElse _monthSelectorVM.SelectedMonths = 0 Then
                        ScheduleErrorVisibility = Visibility.Visible
                        ScheduleError = "At least one date and monthly occurrence, or Last Day of Month must be selected in order to complete the schedule."
                    Else
                        ScheduleErrorVisibility = Visibility.Hidden
                    End If
                ElseIf _daysAction Then
                    ' For day-based custom scheduling, occurrence, days and months must each be
                    ' non-zero.
                    If _daySelectionVM.Occurences = 0 OrElse _daySelectionVM.Days = 0 OrElse _monthSelectorVM.SelectedMonths = 0 Then
                        ScheduleErrorVisibility = Visibility.Visible
                        ScheduleError = "At least one occurrence and day must be selected in order to complete the schedule."
                    Else
                        ScheduleErrorVisibility = Visibility.Hidden
                    End If
                End If
            Else
                ScheduleErrorVisibility = Visibility.Hidden
            End If
        End Sub

        ''' <summary>
        ''' Writes an existing policy through a new unit of work, audits the edit, refreshes the
        ''' list and reloads the stored values. saveThreadActive is cleared only after ShowPolicy so
        ''' that reload does not prompt to save.
        ''' </summary>
        Public Sub SavePolicyWOrk(ByVal NoRefresh As Boolean, savePolicy As InstallSoftwarePolicy)
            With savePolicy
                Dim _repo = GetUnitOfWork()
                ' The ID is captured up front and used for the lookup after the list is rebuilt.
                Dim savedPolicyID As Integer = savePolicy.ID

                _repo.InstallSoftwarePolicies.Update(savePolicy)
                _repo.CommitChanges()
                g_Audit.AuditAction("Third Party Update Policy " + savePolicy.Name + " was edited", 159, savePolicy.ID, objdbfrm)

                RefreshPolicyList()
                If Not NoRefresh Then
                    SelectedPolicy = _softwarePoliciesID.FindIndex(Function(c As Integer) c = savedPolicyID)
                End If
                ShowPolicy()
                ChangeEnabled = False
                saveThreadActive = False
                _hideLoadAction.Invoke()
            End With
        End Sub

        ''' <summary>
        ''' Callback passed to the child view models: an edit inside them marks the page changed and
        ''' revalidates the schedule.
        ''' </summary>
        Sub SetChanges()
            ChangeEnabled = True
            ValidateSchedule()
        End Sub

        ''' <summary>
        ''' Offers to save when the page is left with pending edits. Any placeholder still listed
        ''' afterwards is dropped, whether the user declined or a validation check stopped the save.
        ''' </summary>
        Public Overrides Sub SaveChanges()
            _showOverlayAction.Invoke()

            If DialogService.ShowDialog("Save pending changes?", "Save Changes", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
                SavePolicyAction(Nothing)
            End If
            If SoftwarePolicyNameList.Last.ID = -1 Then
                ChangeEnabled = False
                SelectedPolicy = 0
                SoftwarePolicyNameList.RemoveAt(SoftwarePolicyNameList.Count - 1)
            End If

            _hideOverlayAction.Invoke()
            ChangeEnabled = False
        End Sub

        ''' <summary>
        ''' Reloads the policy list from the database and shows the first policy, discarding pending
        ''' edits without a prompt; clearing ChangeEnabled before the reload keeps ShowPolicy from
        ''' asking to save.
        ''' </summary>
        Sub Refresh()
            'Prevent unsaved changes alert
            _loading = True
            ChangeEnabled = False

            AfterInitialCreationSetup(refresh:=True)
            If _softwarePoliciesID.Count > 0 Then
                SelectedPolicy = 0
                ShowPolicy()
            End If
            ' The `changes` flag is cleared again at the end because the setup path assigns
            ' properties after _loading is turned off.
            changes = False
        End Sub
    End Class
End Namespace
