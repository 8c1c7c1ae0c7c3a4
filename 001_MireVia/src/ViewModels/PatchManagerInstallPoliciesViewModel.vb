' Backs a page that lists the non-third-party InstallSoftwarePolicy rows and edits one policy at a
' time. AfterInitialCreationSetup loads a name-sorted policy list with a matching ID list, the
' scripts and the patch-group links. ShowPolicy copies the selected entity into bindable
' properties, and SavePolicyAction validates them and writes them back before SavePolicyWork
' inserts or updates the row and audits it. The shared _loading flag separates values pushed by
' code from user edits: setters raise ChangeEnabled, which feeds the inherited changes flag, and
' toggle option bits only while it is False. An unsaved new policy exists only as a trailing ID -1
' entry in InstallPolicyNameList until it is saved.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports System.Text.RegularExpressions
Imports System.Windows
Imports Automate.HttpClients
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.Repositories
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor
Imports IxbeDor.Services
Imports MireVia.ControlCenter.Classes
Imports MireVia.ControlCenter.Interfaces
Imports MireVia.PatchManagerModels
Imports MireVia.ViewModels

Namespace ViewModels
Public Class PatchManagerInstallPoliciesViewModel
    Inherits PageViewModelBase

#Region "Private vars"

    ''' <summary>
    ''' Starts True so setters that run during construction and the first load neither flag changes
    ''' nor alter _optionsMask. Each loader sets it True before assigning properties and False
    ''' afterwards.
    ''' </summary>
    Private _loading As Boolean = True
    Private _unitOfWorkFactory As IUnitOfWorkFactory
    ''' <summary>
    ''' Cleared in the constructor when the user lacks script-access permission. Scripts are then
    ''' never queried, and a save leaves BeforeScript and AfterScript as they were loaded.
    ''' </summary>
    Private _scriptPermission As Boolean = True
    ''' <summary>
    ''' Queried in AfterInitialCreationSetup. It is ordered by ScriptName wherever a ScriptNames
    ''' index is turned back into a script, so both sides see the same order.
    ''' </summary>
    Private _scriptsQueryable As IQueryable(Of EvvaLin.Data.Models.LT_Script)
    ''' <summary>
    ''' Patch-group links read once at setup; BuildAppliedTo filters them by the current policy ID.
    ''' </summary>
    Private _patchGroupPoliciesQueryable As IQueryable(Of PatchGroupPolicy)
    ''' <summary>
    ''' Policy IDs in the same name order as InstallPolicyNameList, so SelectedPolicy indexes both
    ''' lists. Only the name list can also hold a trailing unsaved ID -1 entry, which is why a new
    ''' entry's index equals this list's Count.
    ''' </summary>
    Private _installPoliciesID As List(Of Integer)
    ''' <summary>
    ''' Entity being edited; ID -1 marks a new policy that has not been saved. SavePolicyAction
    ''' writes the edited values into this same object before persisting it.
    ''' </summary>
    Private _currentPolicy As New InstallSoftwarePolicy
    ''' <summary>
    ''' Saved as the policy's Options. Bits 0 through 6 belong to the seven option properties below
    ''' and change only through their setters while not loading.
    ''' </summary>
    Private _optionsMask As Integer
    ''' <summary>
    ''' Set to 0, 1 or 2 when DatesAction, DaysAction or DaysAfterAction is turned on; saved as
    ''' CustomAction.
    ''' </summary>
    Private _selectedCustomAction As Integer
    ''' <summary>
    ''' Declared before the three child view models, so VB runs this initializer first and they
    ''' receive a live delegate to call when the user edits them.
    ''' </summary>
    Private _setChanges As New Action(AddressOf SetChanges)
    Private ReadOnly _backAction As Action
    ''' <summary>
    ''' The overlay pair surrounds every dialog shown here, and the load pair surrounds a save and
    ''' the end of setup.
    ''' </summary>
    Private ReadOnly _showOverlayAction As Action
    Private ReadOnly _hideOverlayAction As Action
    Private ReadOnly _showLoadAction As Action
    Private ReadOnly _hideLoadAction As Action
    ''' <summary>
    ''' True from construction until AfterInitialCreationSetup first finishes; later calls reload
    ''' only when refresh is passed.
    ''' </summary>
    Private _initialSetupNeeded As Boolean
    ''' <summary>
    ''' True while SavePolicyAction persists a policy. ShowPolicy, ShowNewPolicy and AddPolicyAction
    ''' skip their save prompt while it is set, so the ShowPolicy call made inside a save doesn't
    ''' ask again.
    ''' </summary>
    Private saveThreadActive As Boolean

    ''' <summary>
    ''' Shown in AppliedTo when no group uses the policy. RemovePolicyAction allows deletion only
    ''' when AppliedTo is exactly this text or Nothing.
    ''' </summary>
    Private Const NO_GROUPS As String = "This policy isn't applied to any patching groups"

#End Region

    Private _installPolicyNameList As ObservableCollection(Of PolicyListItem)
    ''' <summary>
    ''' Entries in name order, each carrying an ID and a name. Like most editable properties here,
    ''' the setter flags ChangeEnabled only when _loading is False, so values pushed by ShowPolicy
    ''' or RefreshPolicyList during loading don't count as edits.
    ''' </summary>
    Public Property InstallPolicyNameList As ObservableCollection(Of PolicyListItem)
        Set(value As ObservableCollection(Of PolicyListItem))
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_installPolicyNameList, value, "InstallPolicyNameList")
        End Set
        Get
            Return _installPolicyNameList
        End Get
    End Property

    Private _selectedPolicy As Integer
    ''' <summary>
    ''' Holds an index into InstallPolicyNameList and _installPoliciesID, not a policy ID; -1 means
    ''' nothing is selected. Setting it only notifies, and ShowPolicy is what loads the matching
    ''' entity.
    ''' </summary>
    Public Property SelectedPolicy As Integer
        Set(value As Integer)
            SetProperty(_selectedPolicy, value, "SelectedPolicy")
        End Set
        Get
            Return _selectedPolicy
        End Get
    End Property

    Private _name As String
    Public Property Name As String
        Set(value As String)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_name, value, "Name")
        End Set
        Get
            Return _name
        End Get
    End Property

    Private _uptime As String
    ''' <summary>
    ''' Kept as text so any input can be typed. SavePolicyAction checks that it is all digits and
    ''' above zero before converting it to an integer.
    ''' </summary>
    Public Property Uptime As String
        Set(value As String)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_uptime, value, "Uptime")
        End Set
        Get
            Return _uptime
        End Get
    End Property

    Private _shouldFocusPolicyName As Boolean
    ''' <summary>
    ''' SavePolicyAction sets this False before validating and True on a name failure, so each
    ''' failure is a fresh change the view can react to by focusing the field.
    ''' </summary>
    Public Property ShouldFocusPolicyName As Boolean
        Get
            Return _shouldFocusPolicyName

        End Get
        Set(value As Boolean)
            SetProperty(_shouldFocusPolicyName, value, "ShouldFocusPolicyName")
        End Set
    End Property
    Private _shouldFocusPolicyUptime As Boolean
    Public Property ShouldFocusPolicyUptime As Boolean
        Get
            Return _shouldFocusPolicyUptime

        End Get
        Set(value As Boolean)
            SetProperty(_shouldFocusPolicyUptime, value, "ShouldFocusPolicyUptime")
        End Set
    End Property

    Private _appliedTo As String
    ''' <summary>
    ''' Either the newline-separated group names built by BuildAppliedTo or NO_GROUPS.
    ''' </summary>
    Public Property AppliedTo As String
        Set(value As String)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_appliedTo, value, "AppliedTo")
        End Set
        Get
            Return _appliedTo
        End Get
    End Property

    Private _scheduleError As String
    ''' <summary>
    ''' Written only by ValidateSchedule, and shown while ScheduleErrorVisibility is Visible.
    ''' </summary>
    Public Property ScheduleError As String
        Set(value As String)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_scheduleError, value, "ScheduleError")
        End Set
        Get
            Return _scheduleError
        End Get
    End Property

    Private _selectedUpdateMode As Integer
    ''' <summary>
    ''' An index into UpdateModes, not the stored value. SavePolicyAction and ShowPolicy translate
    ''' between the two.
    ''' </summary>
    Public Property SelectedUpdateMode As Integer
        Set(value As Integer)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_selectedUpdateMode, value, "SelectedUpdateMode")
        End Set
        Get
            Return _selectedUpdateMode
        End Get
    End Property

    ''' <summary>
    ''' Built from the enum descriptions on every read.
    ''' </summary>
    Public ReadOnly Property UpdateModes() As List(Of String)
        Get
            Return modEnums.GetDescriptionList(GetType(modEnums.WindowsUpdateAgentModes))
        End Get
    End Property

    Private _selectedDay As Integer
    Public Property SelectedDay As Integer
        Set(value As Integer)
            ' Day value 8 shows the custom-day panels, and ValidateSchedule treats the same value
            ' as the only day that needs date or weekday selections.
            If value = 8 Then
                CustomDaysVisibility = Visibility.Visible
            Else
                CustomDaysVisibility = Visibility.Collapsed
            End If

            SetProperty(_selectedDay, value, "SelectedDay")
            ' Runs after the value is stored, because ValidateSchedule reads SelectedDay.
            ValidateSchedule()

            If _loading = False Then
                ChangeEnabled = True
            End If
        End Set
        Get
            Return _selectedDay
        End Get
    End Property

    Public ReadOnly Property DayOptionList() As List(Of String)
        Get
            ' Enum.GetNames returns the member names ordered by underlying value; SelectedDay is
            ' the index into this list.
            Return System.Enum.GetNames(GetType(modEnums.DayOptions)).ToList
        End Get
    End Property

    Private _selectedTime As Integer
    Public Property SelectedTime As Integer
        Set(value As Integer)
            ' Replacing DurationTitles rebinds the duration list, which can disturb the selected
            ' index. The previous index is saved first and written back afterwards.
            Dim lastDuration = _selectedDuration
            ' Duration choices depend on the start time, so the list is regenerated from the time
            ' behind the new index.
            DurationTitles = modEnums.GenerateDurationList(modEnums.GetTime(value))
            SelectedDuration = lastDuration
            If _loading = False Then
                ChangeEnabled = True
            End If
            ' Stored after the duration list is rebuilt. ShowPolicy sets SelectedTime before
            ' SelectedDuration, so a loaded duration lands on the list that matches its start
            ' time.
            SetProperty(_selectedTime, value, "SelectedTime")
        End Set
        Get
            Return _selectedTime
        End Get
    End Property

    Public ReadOnly Property TimeTitles As List(Of String)
        Get
            Return modEnums.GetDescriptionList(GetType(modEnums.StartTime))
        End Get
    End Property

    Private _selectedDuration As Integer
    Public Property SelectedDuration As Integer
        Set(value As Integer)

            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_selectedDuration, value, "SelectedDuration")
        End Set
        Get
            Return _selectedDuration
        End Get
    End Property
    Private _durationTitles As List(Of String)
    Public Property DurationTitles() As List(Of String)
        Set(value As List(Of String))
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_durationTitles, value, "DurationTitles")
        End Set
        Get
            Return _durationTitles
        End Get
    End Property
    Public ReadOnly Property DaysAfterNumbers As List(Of Integer)
        Get
            ' Fixed choices 1 to 6 for the days-after schedule, built as a new list on each read.
            Return New List(Of Integer) From {1, 2, 3, 4, 5, 6}
        End Get

    End Property

    Private _selectedDaysAfter As Integer
    Public Property SelectedDaysAfter As Integer
        Set(value As Integer)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_selectedDaysAfter, value, "SelectedDaysAfter")
        End Set
        Get
            Return _selectedDaysAfter
        End Get
    End Property

    Private _selectedBeforeScript As Integer
    ''' <summary>
    ''' An index into ScriptNames, where 0 is "None" and k is the k-th script by name. The same
    ''' scheme applies to SelectedAfterScript.
    ''' </summary>
    Public Property SelectedBeforeScript As Integer
        Set(value As Integer)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_selectedBeforeScript, value, "SelectedBeforeScript")
        End Set
        Get
            Return _selectedBeforeScript
        End Get
    End Property

    Private _selectedAfterScript As Integer
    Public Property SelectedAfterScript As Integer
        Set(value As Integer)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_selectedAfterScript, value, "SelectedAfterScript")
        End Set
        Get
            Return _selectedAfterScript
        End Get
    End Property

    Private _scriptNames As List(Of String)
    ''' <summary>
    ''' Either "None" followed by the script names sorted, or a single permission message when
    ''' scripts may not be viewed.
    ''' </summary>
    Public Property ScriptNames() As List(Of String)
        Set(value As List(Of String))
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_scriptNames, value, "ScriptNames")
        End Set
        Get
            Return _scriptNames
        End Get
    End Property

    Private _selectedServiceBranch As Integer
    ''' <summary>
    ''' An index into ServiceBranches, saved and loaded unchanged. PolicyEditAuditAction also uses
    ''' it to look up branch descriptions.
    ''' </summary>
    Public Property SelectedServiceBranch() As Integer
        Set(value As Integer)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_selectedServiceBranch, value, "SelectedServiceBranch")
        End Set
        Get
            Return _selectedServiceBranch
        End Get
    End Property

    Public ReadOnly Property ServiceBranches() As List(Of String)
        Get
            Return modEnums.GetDescriptionList(GetType(modEnums.PatchServiceBranches))
        End Get
    End Property

    Private _featureDelays As ObservableCollection(Of String)
    Public ReadOnly Property FeatureDelays() As ObservableCollection(Of String)
        Get
            ' Built once. Index 0 is "Do Nothing" and index n, from 1 to 366, reads n-1 days, so
            ' the selected index is the stored delay plus one. For example, a stored -1 shows "Do
            ' Nothing" and a stored 30 shows index 31, "30".
            If _featureDelays Is Nothing Then
                _featureDelays = New ObservableCollection(Of String)((Enumerable.Range(0, 366).Select(Function(convert) convert.ToString())))
                _featureDelays.Insert(0, "Do Nothing")
            End If
            Return _featureDelays
        End Get
    End Property

    Private _selectedFeatureUpdatesDelay As Integer
    Public Property SelectedFeatureUpdatesDelay() As Integer
        Set(value As Integer)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_selectedFeatureUpdatesDelay, value, "SelectedFeatureUpdatesDelay")
        End Set
        Get
            Return _selectedFeatureUpdatesDelay
        End Get
    End Property

    Private _qualityDelays As ObservableCollection(Of String)
    Public ReadOnly Property QualityDelays() As ObservableCollection(Of String)
        Get
            If _qualityDelays Is Nothing Then
                ' Days 0 to 30 follow "Do Nothing", giving 32 entries with the same plus-one
                ' offset between index and stored delay.
                _qualityDelays = New ObservableCollection(Of String)((Enumerable.Range(0, 31).Select(Function(convert) convert.ToString())))
                _qualityDelays.Insert(0, "Do Nothing")
            End If
            Return _qualityDelays
        End Get
    End Property

    Private _selectedQualityUpdatesDelay As Integer
    Public Property SelectedQualityUpdatesDelay() As Integer
        Set(value As Integer)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_selectedQualityUpdatesDelay, value, "SelectedQualityUpdatesDelay")
        End Set
        Get
            Return _selectedQualityUpdatesDelay
        End Get
    End Property
    Private _wakeOption As Boolean
    Public Property WakeOption As Boolean
        Set(value As Boolean)
            If _loading = False Then
                ' Passes bit 0 and the mask to ToggleOption only outside loading, so pushing a
                ' loaded policy's flags doesn't disturb the mask copied from Options. The six
                ' other option setters do the same with bits 1 to 6, matching the CheckBit indexes
                ' in ShowPolicy.
                _optionsMask = modEnums.ToggleOption(0, _optionsMask)
            End If
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_wakeOption, value, "WakeOption")
        End Set
        Get
            Return _wakeOption
        End Get
    End Property
    Private _restorePointOption As Boolean
    Public Property RestorePointOption As Boolean
        Set(value As Boolean)
            If _loading = False Then
                _optionsMask = modEnums.ToggleOption(1, _optionsMask)
            End If
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_restorePointOption, value, "RestorePointOption")
        End Set
        Get
            Return _restorePointOption
        End Get
    End Property

    Private _daytimePatchingOption As Boolean
    Public Property DaytimePatchingOption As Boolean
        Set(value As Boolean)
            If _loading = False Then
                _optionsMask = modEnums.ToggleOption(2, _optionsMask)
            End If
            ' Unlike the mask update, the daytime panel visibility follows the value even while
            ' loading, so the panel matches the policy being shown.
            If value = True Then
                DaytimeOptionsVisibility = Visibility.Visible
            Else
                DaytimeOptionsVisibility = Visibility.Collapsed
            End If
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_daytimePatchingOption, value, "DaytimePatchingOption")
        End Set
        Get
            Return _daytimePatchingOption
        End Get
    End Property

    Private _presentationModeOption As Boolean
    Public Property PresentationModeOption As Boolean
        Set(value As Boolean)
            If _loading = False Then
                _optionsMask = modEnums.ToggleOption(3, _optionsMask)
            End If
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_presentationModeOption, value, "PresentationModeOption")
        End Set
        Get
            Return _presentationModeOption
        End Get

    End Property

    Private _uptimeOption As Boolean
    Public Property UptimeOption As Boolean
        Set(value As Boolean)
            If _loading = False Then
                _optionsMask = modEnums.ToggleOption(4, _optionsMask)
            End If
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_uptimeOption, value, "UptimeOption")
        End Set
        Get
            Return _uptimeOption
        End Get
    End Property

    Private _scriptFailOption As Boolean
    Public Property ScriptFailOption As Boolean
        Set(value As Boolean)
            If _loading = False Then
                _optionsMask = modEnums.ToggleOption(5, _optionsMask)
            End If
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_scriptFailOption, value, "ScriptFailOption")
        End Set
        Get
            Return _scriptFailOption
        End Get
    End Property

    Private _installBaselineOption As Boolean
    Public Property InstallBaselineOption As Boolean
        Set(value As Boolean)
            If _loading = False Then
                _optionsMask = modEnums.ToggleOption(6, _optionsMask)
            End If
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_installBaselineOption, value, "InstallBaselineOption")
        End Set
        Get
            Return _installBaselineOption
        End Get
    End Property

    Private _datesAction As Boolean
    Public Property DatesAction As Boolean
        Set(value As Boolean)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_datesAction, value, "DatesAction")
            If value Then
                ' Only turning an action on records it, so turning another one off leaves
                ' _selectedCustomAction as last set.
                _selectedCustomAction = 0
            End If
            ' The error depends on which action is active, so the schedule is checked again after
            ' every change.
            ValidateSchedule()
        End Set
        Get
            Return _datesAction
        End Get
    End Property

    Private _daysAction As Boolean
    Public Property DaysAction As Boolean
        Set(value As Boolean)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_daysAction, value, "DaysAction")
            If value Then
                _selectedCustomAction = 1
            End If
            ValidateSchedule()
        End Set
        Get
            Return _daysAction
        End Get
    End Property

    Private _daysAfterAction As Boolean
    Public Property DaysAfterAction As Boolean
        Set(value As Boolean)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_daysAfterAction, value, "DaysAfterAction")
            If value Then
                _selectedCustomAction = 2
            End If
            ValidateSchedule()
        End Set
        Get
            Return _daysAfterAction
        End Get
    End Property

    ''' <summary>
    ''' Each child view model calls _setChanges on its own edits, which flags changes and reruns
    ''' ValidateSchedule.
    ''' </summary>
    Private _calendarVM As CalendarViewModel = New MireVia.ViewModels.CalendarViewModel(_setChanges)
    Public Property CalendarVM As CalendarViewModel
        Set(value As CalendarViewModel)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_calendarVM, value, "CalendarVM")
        End Set
        Get
            Return _calendarVM
        End Get
    End Property

    Private _daySelectionVM As DaySelectionViewModel = New MireVia.ViewModels.DaySelectionViewModel(_setChanges)
    Public Property DaySelectionVM As DaySelectionViewModel
        Set(value As DaySelectionViewModel)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_daySelectionVM, value, "DaySelectionVM")
        End Set
        Get
            Return _daySelectionVM
        End Get
    End Property

    Private _monthSelectorVM As MonthSelectorViewModel = New MireVia.ViewModels.MonthSelectorViewModel(_setChanges)
    Public Property MonthSelectorVM As MonthSelectorViewModel
        Set(value As MonthSelectorViewModel)
            If _loading = False Then
                ChangeEnabled = True
            End If
            SetProperty(_monthSelectorVM, value, "MonthSelectorVM")
        End Set
        Get
            Return _monthSelectorVM
        End Get
    End Property

    Private _customDaysVisibility As Visibility = Visibility.Collapsed
    Public Property CustomDaysVisibility() As Visibility
        Set(value As Visibility)
            SetProperty(_customDaysVisibility, value, "CustomDaysVisibility")
        End Set
        Get
            Return _customDaysVisibility
        End Get
    End Property

    Private _daytimeOptionsVisibility As Visibility = Visibility.Collapsed
    Public Property DaytimeOptionsVisibility() As Visibility
        Set(value As Visibility)
            SetProperty(_daytimeOptionsVisibility, value, "DaytimeOptionsVisibility")
        End Set
        Get
            Return _daytimeOptionsVisibility
        End Get
    End Property

    Private _policyOptionsVisibility As Visibility = Visibility.Collapsed
    Public Property PolicyOptionsVisibility() As Visibility
        Set(value As Visibility)
            SetProperty(_policyOptionsVisibility, value, "PolicyOptionsVisibility")
        End Set
        Get
            Return _policyOptionsVisibility
        End Get
    End Property

    ''' <summary>
    ''' SavePolicyAction refuses to save while this is Visible.
    ''' </summary>
    Private _scheduleErrorVisibility As Visibility = Visibility.Hidden
    Public Property ScheduleErrorVisibility() As Visibility
        Set(value As Visibility)
            SetProperty(_scheduleErrorVisibility, value, "ScheduleErrorVisibility")
        End Set
        Get
            Return _scheduleErrorVisibility
        End Get
    End Property

    Private _configEnabled As Boolean
    Public Property ConfigEnabled As Boolean
        Set(value As Boolean)
            ' Set at setup from the script-edit permission.
            SetProperty(_configEnabled, value, "ConfigEnabled")
        End Set
        Get
            Return _configEnabled
        End Get
    End Property

    Private _changeEnabled As Boolean
    Public Property ChangeEnabled As Boolean
        Set(value As Boolean)
            ' Mirrors the value into the inherited changes flag, which the save prompts test.
            changes = value
            If value = True Then
                ' Cancel reloads the policy from the database, which a policy with ID -1 isn't in
                ' yet, so Cancel stays off for new policies.
                If _currentPolicy.ID = -1 Then
                    CancelEnabled = False
                Else
                    CancelEnabled = True
                End If
            Else
                CancelEnabled = False
            End If
            SetProperty(_changeEnabled, value, "ChangeEnabled")
        End Set
        Get
            Return _changeEnabled
        End Get
    End Property

    Private _cancelEnabled As Boolean = False
    Public Property CancelEnabled As Boolean
        Set(value As Boolean)
            SetProperty(_cancelEnabled, value, "CancelEnabled")
        End Set
        Get
            Return _cancelEnabled
        End Get
    End Property


    ''' <summary>
    ''' Created with a default DialogService; the property allows another IDialogService to be put
    ''' in its place.
    ''' </summary>
    Private _DialogService As IxbeDor.Services.IDialogService = New IxbeDor.Services.DialogService
    Public Property DialogService As IxbeDor.Services.IDialogService
        Get
            Return Me._DialogService
        End Get
        Set(value As IxbeDor.Services.IDialogService)
            Me._DialogService = value
        End Set
    End Property

#Region "Command Properties"

    Private _loadPolicy As New RelayCommand(AddressOf LoadPolicyAction, Nothing, Nothing, False, Nothing)
    Public ReadOnly Property LoadPolicyCommand As System.Windows.Input.ICommand
        Get
            Return _loadPolicy
        End Get
    End Property
    Private Sub LoadPolicyAction(prop As Object)
        ' Keeps setters quiet while ShowPolicy assigns values. ShowPolicy also resets the flag
        ' when it finishes.
        _loading = True
        ShowPolicy()
        _loading = False
    End Sub
    Private _savePolicy As New RelayCommand(Sub(a) SavePolicyAction(a), Nothing, Nothing, False, Nothing)
    Public ReadOnly Property SavePolicyCommand As System.Windows.Input.ICommand
        Get
            Return _savePolicy
        End Get
    End Property
    ''' <summary>
    ''' NoRefresh is True when a pending-changes prompt calls this after the caller has already
    ''' picked the next selection. Validation failures show a dialog and return without persisting
    ''' anything. Any exception, including a CInt overflow or a database error, ends in the Catch,
    ''' which logs it and shows the message.
    ''' </summary>
    Private Sub SavePolicyAction(prop As Object, Optional NoRefresh As Boolean = False)
        Try
            ShouldFocusPolicyUptime = False
            ' Empty text, or text containing any non-digit, fails this check. For example, "15"
            ' passes, while "1.5" and "-3" fail on "." and "-". When the uptime option is off, the
            ' value becomes "0" instead of blocking the save.
            If Uptime.Length <= 0 OrElse Regex.Matches(Uptime, "[\D]").Count > 0 Then
                If UptimeOption Then
                    _showOverlayAction()
                    DialogService.ShowDialog("Invalid value for uptime minutes.", "Policy Save Error", Services.IDialogService.DialogButtons.OK, Nothing)
                    _hideOverlayAction()
                    ShouldFocusPolicyUptime = True
                    Return
                Else
                    Uptime = "0"
                End If
            ElseIf CInt(Uptime) <= 0 Then
                If UptimeOption Then
                    _showOverlayAction()
                    DialogService.ShowDialog("Uptime minutes must be greater than zero.", "Policy Save Error", Services.IDialogService.DialogButtons.OK, Nothing)
                    _hideOverlayAction()
                    ShouldFocusPolicyUptime = True
                    Return
                Else
                    Uptime = "0"
                End If
            End If

            ShouldFocusPolicyName = False
            ' Whitespace-only names count as blank.
            If Me.Name.Trim.Length <= 0 Then
                _showOverlayAction()
                DialogService.ShowDialog("Name cannot be blank.", "Policy Save Error", Services.IDialogService.DialogButtons.OK, Nothing)
                _hideOverlayAction()
                ShouldFocusPolicyName = True
                Return
            End If
            ' Another entry with the same name blocks the save. The policy's own entry shares
            ' _currentPolicy.ID, so keeping an unchanged name passes.
            Dim p = (From k In InstallPolicyNameList Where k.Name = Name).FirstOrDefault
            If p IsNot Nothing AndAlso p.ID <> _currentPolicy.ID Then
                _showOverlayAction()
                DialogService.ShowDialog("A policy already exists with this name.", "Policy Save Error", Services.IDialogService.DialogButtons.OK, Nothing)
                _hideOverlayAction()
                ShouldFocusPolicyName = True
                Return
            End If
            ' An empty list means no policy is being edited, and a visible schedule error means
            ' the schedule is incomplete; either one blocks the save.
            If InstallPolicyNameList.Count = 0 OrElse ScheduleErrorVisibility = Visibility.Visible Then
                _showOverlayAction()
                DialogService.ShowDialog("Issue saving policy. Make sure there are no errors with policy settings.", "Policy Save Error", Services.IDialogService.DialogButtons.OK, Nothing)
                _hideOverlayAction()
                Return
            End If
            ' A reference to _currentPolicy, not a copy, so the fields below change the entity
            ' that is on show.
            Dim SavePolicy As InstallSoftwarePolicy = _currentPolicy
            _showLoadAction()
            ' Set before persisting, so the ShowPolicy call below skips its pending-changes
            ' prompt.
            saveThreadActive = True
            SavePolicy.Name = Name
            ' Index 2 and above skip stored value 2. Index 3 is saved as 4, while index 0 or 1 is
            ' saved unchanged. ShowPolicy maps stored 4 back to 3 and stored 2 to index 0.
            SavePolicy.UpdateMode = If(SelectedUpdateMode < 2, SelectedUpdateMode, SelectedUpdateMode + 1)
            SavePolicy.CustomAction = _selectedCustomAction
            SavePolicy.Options = _optionsMask
            SavePolicy.Dates = CalendarVM.SelectedDays
            SavePolicy.LastDay = CalendarVM.LastDay
            SavePolicy.Occurrence = DaySelectionVM.Occurences
            SavePolicy.CustomDays = DaySelectionVM.Days
            SavePolicy.Day = SelectedDay
            SavePolicy.StartTime = SelectedTime
            SavePolicy.Duration = SelectedDuration
            SavePolicy.DaysAfter = SelectedDaysAfter
            SavePolicy.MonthlyOccurrence = MonthSelectorVM.SelectedMonths
            SavePolicy.Uptime = Convert.ToInt32(Uptime)
            SavePolicy.ServiceBranch = _selectedServiceBranch
            ' Removes the plus-one list offset, so "Do Nothing" at index 0 is saved as -1 and
            ' index 8 ("7") is saved as 7.
            SavePolicy.FeatureUpdatesDelay = _selectedFeatureUpdatesDelay - 1
            SavePolicy.QualityUpdatesDelay = _selectedQualityUpdatesDelay - 1

            If _scriptPermission Then
                If SelectedBeforeScript <> 0 Then
                    ' Uses the same name ordering as ScriptNames with "None" removed. For example,
                    ' a selection of 3 takes element 2, the third script by name.
                    SavePolicy.BeforeScript = _scriptsQueryable.OrderBy(Function(c) c.ScriptName).ToList()(SelectedBeforeScript - 1).ScriptGuid
                Else
                    SavePolicy.BeforeScript = ""
                End If
                If SelectedAfterScript <> 0 Then
                    SavePolicy.AfterScript = _scriptsQueryable.OrderBy(Function(c) c.ScriptName).ToList()(SelectedAfterScript - 1).ScriptGuid
                Else
                    SavePolicy.AfterScript = ""
                End If
            End If

            SavePolicyWork(SavePolicy)

            Dim keptID As Integer = -1
            ' Records the ID at the index the caller already selected before RefreshPolicyList
            ' rebuilds the lists, because a rename can reorder them.
            If NoRefresh AndAlso SelectedPolicy > -1 AndAlso SelectedPolicy < InstallPolicyNameList.Count Then
                keptID = InstallPolicyNameList(SelectedPolicy).ID
            End If

            RefreshPolicyList()

            ' When a save is triggered from a pending-changes prompt, the caller has already
            ' chosen the next policy. That policy is reselected by ID, rather than jumping back to
            ' the saved one.
            If Not NoRefresh Then
                ' A rename can move the saved policy within the name-sorted list, so it is found
                ' again by ID.
                SelectedPolicy = _installPoliciesID.FindIndex(Function(i) i = SavePolicy.ID)
            ElseIf keptID <> -1 Then
                SelectedPolicy = _installPoliciesID.FindIndex(Function(i) i = keptID)
            End If

            ' Reloads the saved entity from the database into the properties. Its prompt is
            ' skipped because saveThreadActive is still True.
            ShowPolicy()
            ' Cleared after the reload, so CancelEnabled also turns off.
            ChangeEnabled = False
            saveThreadActive = False
            _hideLoadAction()
        Catch ex As Exception
            modUtil.LogEvent("Error saving Install Policy: " & ex.Message)
            ' The flag is also cleared on failure, so later selections prompt again.
            saveThreadActive = False
            _hideLoadAction()
            _showOverlayAction()
            DialogService.ShowDialog("Error saving policy: " & ex.Message, "Policy Save Error", Services.IDialogService.DialogButtons.OK, Nothing)
            _hideOverlayAction()
        End Try
    End Sub

    Private _cancel As New RelayCommand(AddressOf CancelAction, Nothing, Nothing, False, Nothing)
    Public ReadOnly Property CancelCommand As System.Windows.Input.ICommand
        Get
            Return _cancel
        End Get
    End Property
    Private Sub CancelAction(prop As Object)
        ' Cleared first, so the ShowPolicy call inside LoadPolicyAction doesn't prompt to save
        ' what is being discarded.
        ChangeEnabled = False
        LoadPolicyAction(Nothing)
    End Sub

    Private _addPolicy As New RelayCommand(AddressOf AddPolicyAction, Nothing, Nothing, False, Nothing)
    Public ReadOnly Property AddPolicyCommand As System.Windows.Input.ICommand
        Get
            Return _addPolicy
        End Get
    End Property

    Private Sub AddPolicyAction(prop As Object)
        ' Held True until the end, so the property assignments made for the new entry don't toggle
        ' option bits.
        _loading = True
        ' An existing policy with unsaved edits is offered a save; choosing Yes saves with
        ' NoRefresh, so the selection isn't moved back to it.
        If changes And Not saveThreadActive Then
            _showOverlayAction()
            If DialogService.ShowDialog("Save pending changes?", "Save Changes", Services.IDialogService.DialogButtons.YesNo, Nothing) = Services.IDialogService.DialogResult.Yes Then
                SavePolicyAction(Nothing, True)
            End If
            ChangeEnabled = False
            ' Any trailing unsaved entry is dropped either way. A successful save rebuilt the list
            ' without it, and a declined save discards it.
            If InstallPolicyNameList.Last.ID = -1 Then
                InstallPolicyNameList.RemoveAt(InstallPolicyNameList.Count - 1)
            End If
            _hideOverlayAction()
        End If

        ShouldFocusPolicyName = False
        Dim names As List(Of String) = (From n As PolicyListItem In InstallPolicyNameList Select n.Name).ToList
        Dim idx As Integer = 1

        ' Picks the lowest unused number. For example, if "New Microsoft Update Policy 1" and
        ' "...2" exist, the new name ends in 3.
        While names.Contains("New Microsoft Update Policy " & idx.ToString)
            idx += 1
        End While
        _currentPolicy = New InstallSoftwarePolicy
        _currentPolicy.Name = "New Microsoft Update Policy " & idx.ToString
        ' Default monthly selection passed on to MonthSelectorVM by ShowNewPolicy.
        _currentPolicy.MonthlyOccurrence = 8190
        _currentPolicy.ID = -1
        Dim i As New PolicyListItem(-1, _currentPolicy.Name)

        InstallPolicyNameList.Add(i)

        ' The new entry is appended after every saved policy, so its index equals the number of
        ' saved IDs; with 4 saved policies it is 4.
        SelectedPolicy = _installPoliciesID.Count
        ShowNewPolicy()

        ' Setting the flag True after the False above is a fresh change, so the view focuses the
        ' name field.
        ShouldFocusPolicyName = True
        ' ShowNewPolicy leaves ChangeEnabled True so Save is available. Cancel stays off because
        ' the policy has nothing in the database to revert to.
        CancelEnabled = False

        _loading = False
    End Sub

    Private _duplicatePolicy As New RelayCommand(AddressOf DuplicatePolicyAction, Nothing, Nothing, False, Nothing)
    Public ReadOnly Property DuplicatePolicyCommand As System.Windows.Input.ICommand
        Get
            Return _duplicatePolicy
        End Get
    End Property
    Private Sub DuplicatePolicyAction(prop As Object)
        If _installPoliciesID.Count > 0 Then
            ' A pending new entry must be saved first, since the duplicate is built from
            ' _currentPolicy.
            If changes And InstallPolicyNameList.Last.ID = -1 Then
                _showOverlayAction()
                DialogService.ShowDialog("Save new policy before duplication", "Attention", Services.IDialogService.DialogButtons.OK, Nothing)
                _hideOverlayAction()
                Return
            End If
            _loading = True
            Dim unitOfWork = GetUnitOfWork()
            ' Names over 250 characters are cut to 250 before "-Copy" is appended, so the copy
            ' fits the 255-character column.
            If _currentPolicy.Name.Length > 250 Then
                ' For example, a 260-character name becomes its first 250 characters plus "-Copy",
                ' 255 in all, while "Weekly" becomes "Weekly-Copy".
                _currentPolicy.Name = _currentPolicy.Name.Substring(0, 250) & "-Copy"
            Else
                _currentPolicy.Name &= "-Copy"
            End If
            ' Passes the current entity with its changed name to a new unit of work and commits
            ' it.
            unitOfWork.InstallSoftwarePolicies.Add(_currentPolicy)
            unitOfWork.CommitChanges(False)
            RefreshPolicyList()
            ' Selects the policy by _currentPolicy.ID in the rebuilt lists.
            SelectedPolicy = _installPoliciesID.FindIndex(Function(c) c = _currentPolicy.ID)
            _loading = False
        End If
    End Sub

    Private _removePolicy As New RelayCommand(AddressOf RemovePolicyAction, Nothing, Nothing, False, Nothing)
    Public ReadOnly Property RemovePolicyCommand As System.Windows.Input.ICommand
        Get
            Return _removePolicy
        End Get
    End Property
    Private Sub RemovePolicyAction(prop As Object)
        ' Deletion is refused while any patching group uses the policy; BuildAppliedTo sets
        ' AppliedTo to NO_GROUPS when none does.
        If AppliedTo IsNot Nothing AndAlso AppliedTo <> NO_GROUPS Then
            _showOverlayAction()
            DialogService.ShowDialog("Cannot remove policy because it is applied to a patching group.", "Attention", Services.IDialogService.DialogButtons.OK, Nothing)
            _hideOverlayAction()
            Return
        End If
        If _installPoliciesID.Count = 0 Then
            Return
        End If
        _showOverlayAction()
        If DialogService.ShowDialog("Are you sure you want to remove the policy?", "Policy Remove Confirmation", Services.IDialogService.DialogButtons.YesNo, Nothing) = Services.IDialogService.DialogResult.Yes Then
            _loading = True
            ' An unsaved new entry exists only in the list, so removing it touches no database
            ' row.
            If InstallPolicyNameList.Last.ID = -1 Then
                ' Cleared before the list changes, so a later ShowPolicy doesn't prompt for the
                ' discarded entry.
                ChangeEnabled = False
                InstallPolicyNameList.RemoveAt(InstallPolicyNameList.Count - 1)
                SelectedPolicy = 0

            Else
                Dim unitOfWork = GetUnitOfWork()
                ' Fetches the row by ID through a new unit of work, deletes it, commits, and then
                ' writes the audit entry.
                Dim policyToRemove = unitOfWork.InstallSoftwarePolicies.GetAll.FirstOrDefault(Function(c) c.ID = _currentPolicy.ID)
                unitOfWork.InstallSoftwarePolicies.Delete(policyToRemove)
                unitOfWork.CommitChanges(False)
                g_Audit.AuditAction("Microsoft Update Policy " & _currentPolicy.Name & " was removed", 161, _currentPolicy.ID, objdbfrm, "", "", "")
                ChangeEnabled = False

                RefreshPolicyList()

                ' The old index may now be past the end. For example, after deleting index 2 of 3
                ' policies, 2 is greater than 1, so the selection falls back to 0. Otherwise the
                ' policy that moved into the same index is shown.
                If SelectedPolicy > _installPoliciesID.Count - 1 Then
                    SelectedPolicy = 0
                    LoadPolicyAction(Nothing)
                Else
                    ShowPolicy()
                End If

            End If

            _loading = False
        End If
        _hideOverlayAction()
    End Sub

#End Region

    ''' <summary>
    ''' Stores the factory and the UI callbacks. Loading is left to AfterInitialCreationSetup, which
    ''' _initialSetupNeeded makes run on its first call.
    ''' </summary>
    Public Sub New(ByRef UnitOfWorkFactory As IUnitOfWorkFactory, backAction As Action, showOverlayAction As Action, hideOverlayAction As Action, showLoad As Action, hideLoad As Action)
        _unitOfWorkFactory = UnitOfWorkFactory
        _backAction = backAction
        _showOverlayAction = showOverlayAction
        _hideOverlayAction = hideOverlayAction
        _showLoadAction = showLoad
        _hideLoadAction = hideLoad

        If Not g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.eScriptAccessEntryType) Then
            _scriptPermission = False
        End If
        _initialSetupNeeded = True
    End Sub

    ''' <summary>
    ''' Loads everything the page needs. It runs on the first call and again whenever refresh is
    ''' True. policy is the index selected afterwards when at least one policy exists.
    ''' </summary>
    Public Sub AfterInitialCreationSetup(Optional refresh As Boolean = False, Optional policy As Integer = 0)
        If Not (_initialSetupNeeded OrElse refresh) Then
            Return
        End If

        Dim policySource = GetUnitOfWork.InstallSoftwarePolicies.GetAll()
        ' The inner ToList runs the query once, so both name orderings below sort the same
        ' in-memory rows and the two lists line up item for item.
        Dim si = (From ip In policySource
                  Where ip.IsThirdParty = False
                  Select SoftwareID = ip.ID, ip.Name).ToList.Select(Function(i) New Tuple(Of Integer, String)(i.SoftwareID, i.Name))

        InstallPolicyNameList = New ObservableCollection(Of PolicyListItem)(si.OrderBy(Function(c) c.Item2).ToList.Select(Function(i) New PolicyListItem(i.Item1, i.Item2)))

        _installPoliciesID = si.OrderBy(Function(c) c.Item2).Select(Function(c) c.Item1).ToList

        If _scriptPermission Then
            _scriptsQueryable = GetUnitOfWork.CurrentScripts.GetAll
            Dim s = From c As EvvaLin.Data.Models.LT_Script In _scriptsQueryable.OrderBy(
                         Function(sc) sc.ScriptName) Select c.ScriptName
            ' "None" sits at index 0, which makes a script's index one more than its position in
            ' the name-sorted script rows.
            Dim scriptList As New List(Of String) From {"None"}
            scriptList.AddRange(s.ToList)
            ScriptNames = scriptList
        Else
            ScriptNames = {"Insufficient Permissions to View Scripts"}.ToList
        End If

        _patchGroupPoliciesQueryable = GetUnitOfWork.PatchGroupPolicies.GetAll

        ' Loading stays on while the first policy is shown, so filling the form is not treated as
        ' an edit.
        _loading = True
        ChangeEnabled = False
        If _installPoliciesID.Count > 0 Then
            Me.SelectedPolicy = policy
            ShowPolicy()
        End If

        ' Sets the schedule error state for the policy just shown, or hides it when there is no
        ' policy.
        ValidateSchedule()
        ConfigEnabled = g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.eScriptEditUserEntryType)

        _loading = False
        ' Cleared again after loading ends, so the form starts with no pending changes.
        ChangeEnabled = False
        _hideLoadAction()
        _initialSetupNeeded = False

    End Sub

    ''' <summary>
    ''' Loads the entity at SelectedPolicy from the database and pushes every field into the
    ''' bindable properties. It returns early when the selected entry is the unsaved ID -1 one, so
    ''' the values being edited for it aren't replaced.
    ''' </summary>
    Public Sub ShowPolicy()
        If SelectedPolicy > -1 AndAlso InstallPolicyNameList.Count > 0 AndAlso InstallPolicyNameList(SelectedPolicy).ID = -1 Then
            Return
        End If
        _loading = True

        ' Unsaved edits to the previous policy are offered a save before the new selection is
        ' loaded.
        If changes And Not saveThreadActive Then
            _showOverlayAction()
            If DialogService.ShowDialog("Save pending changes?", "Save Changes", Services.IDialogService.DialogButtons.YesNo, Nothing) = Services.IDialogService.DialogResult.Yes Then
                SavePolicyAction(Nothing, True)
            End If
            If InstallPolicyNameList.Last.ID = -1 Then
                InstallPolicyNameList.RemoveAt(InstallPolicyNameList.Count - 1)
            End If
            _hideOverlayAction()
            ' The save above runs a nested ShowPolicy that ends by setting _loading False, so it
            ' is set True again before more properties are assigned.
            _loading = True
        End If
        ' With no saved policies, a blank entity is shown and the option panel is hidden.
        If SelectedPolicy > -1 And _installPoliciesID.Count > 0 Then
            Dim currentPolicyID = _installPoliciesID(SelectedPolicy)
            _currentPolicy = GetUnitOfWork().InstallSoftwarePolicies.GetAll.FirstOrDefault(Function(i) i.ID = currentPolicyID)
            PolicyOptionsVisibility = Visibility.Visible
        Else
            _currentPolicy = New InstallSoftwarePolicy
            PolicyOptionsVisibility = Visibility.Collapsed
        End If
        _optionsMask = _currentPolicy.Options
        Name = _currentPolicy.Name
        ' Reverses the mapping in SavePolicyAction: stored 0 and 1 stay as they are, stored 2
        ' shows index 0, and stored 4 shows index 3.
        Select Case _currentPolicy.UpdateMode
            Case 2
                SelectedUpdateMode = 0
            Case 0, 1
                SelectedUpdateMode = _currentPolicy.UpdateMode
            Case Else
                SelectedUpdateMode = _currentPolicy.UpdateMode - 1
        End Select

        ' Only the matching action property is set to True.
        Select Case _currentPolicy.CustomAction
            Case 0
                DatesAction = True
            Case 1
                DaysAction = True
            Case 2
                DaysAfterAction = True
        End Select

        CalendarVM.SelectedDays = _currentPolicy.Dates
        ' OrigLastDay holds -1 for True and 0 for False. Converting it back gives LastDay the same
        ' value as the policy's LastDay.
        CalendarVM.OrigLastDay = If(_currentPolicy.LastDay = True, -1, 0)
        CalendarVM.LastDay = If(CalendarVM.OrigLastDay, True, False)
        DaySelectionVM.Occurences = _currentPolicy.Occurrence
        DaySelectionVM.Days = _currentPolicy.CustomDays
        MonthSelectorVM.SelectedMonths = _currentPolicy.MonthlyOccurrence
        SelectedDay = _currentPolicy.Day
        ' Set before SelectedDuration so the duration list already matches this start time.
        SelectedTime = _currentPolicy.StartTime
        SelectedDuration = _currentPolicy.Duration
        SelectedDaysAfter = _currentPolicy.DaysAfter
        SelectedBeforeScript = FindScriptIndex(_currentPolicy.BeforeScript)
        SelectedAfterScript = FindScriptIndex(_currentPolicy.AfterScript)
        Uptime = _currentPolicy.Uptime.ToString
        WakeOption = modEnums.CheckBit(0, _currentPolicy.Options)
        RestorePointOption = modEnums.CheckBit(1, _currentPolicy.Options)
        DaytimePatchingOption = modEnums.CheckBit(2, _currentPolicy.Options)
        PresentationModeOption = modEnums.CheckBit(3, _currentPolicy.Options)
        UptimeOption = modEnums.CheckBit(4, _currentPolicy.Options)
        ScriptFailOption = modEnums.CheckBit(5, _currentPolicy.Options)
        InstallBaselineOption = modEnums.CheckBit(6, _currentPolicy.Options)
        SelectedServiceBranch = _currentPolicy.ServiceBranch
        ' Adds the plus-one offset of FeatureDelays and QualityDelays, so a stored -1 selects "Do
        ' Nothing".
        SelectedFeatureUpdatesDelay = _currentPolicy.FeatureUpdatesDelay + 1
        SelectedQualityUpdatesDelay = _currentPolicy.QualityUpdatesDelay + 1
        ' Runs after _currentPolicy is replaced, because it filters the group links by the new ID.
        BuildAppliedTo()
        ' Cleared at the end, because some setters above still touch ChangeEnabled or the base
        ' flag.
        ChangeEnabled = False
        _loading = False

    End Sub

    ''' <summary>
    ''' Pushes the freshly built _currentPolicy into the properties the way ShowPolicy does, but
    ''' without reading the database. It uses the entity's raw values as list indexes and leaves the
    ''' form flagged as changed so Save is enabled.
    ''' </summary>
    Public Sub ShowNewPolicy()

        _loading = True

        If changes And Not saveThreadActive Then
            _showOverlayAction()
            If DialogService.ShowDialog("Save pending changes?", "Save Changes", Services.IDialogService.DialogButtons.YesNo, Nothing) = Services.IDialogService.DialogResult.Yes Then
                SavePolicyAction(Nothing, True)
            End If
            _hideOverlayAction()
        End If

        _optionsMask = _currentPolicy.Options
        Name = _currentPolicy.Name
        SelectedUpdateMode = _currentPolicy.UpdateMode

        Select Case _currentPolicy.CustomAction
            Case 0
                DatesAction = True
            Case 1
                DaysAction = True
            Case 2
                DaysAfterAction = True
        End Select

        CalendarVM.SelectedDays = _currentPolicy.Dates
        CalendarVM.OrigLastDay = If(_currentPolicy.LastDay = True, -1, 0)
        CalendarVM.LastDay = If(CalendarVM.OrigLastDay, True, False)
        DaySelectionVM.Occurences = _currentPolicy.Occurrence
        DaySelectionVM.Days = _currentPolicy.CustomDays
        MonthSelectorVM.SelectedMonths = _currentPolicy.MonthlyOccurrence
        SelectedDay = _currentPolicy.Day
        SelectedTime = _currentPolicy.StartTime
        SelectedDuration = _currentPolicy.Duration
        SelectedDaysAfter = _currentPolicy.DaysAfter
        SelectedBeforeScript = FindScriptIndex(_currentPolicy.BeforeScript)
        SelectedAfterScript = FindScriptIndex(_currentPolicy.AfterScript)
        Uptime = _currentPolicy.Uptime.ToString
        WakeOption = modEnums.CheckBit(0, _currentPolicy.Options)
        RestorePointOption = modEnums.CheckBit(1, _currentPolicy.Options)
        DaytimePatchingOption = modEnums.CheckBit(2, _currentPolicy.Options)
        PresentationModeOption = modEnums.CheckBit(3, _currentPolicy.Options)
        UptimeOption = modEnums.CheckBit(4, _currentPolicy.Options)
        ScriptFailOption = modEnums.CheckBit(5, _currentPolicy.Options)
        InstallBaselineOption = modEnums.CheckBit(6, _currentPolicy.Options)
        SelectedServiceBranch = _currentPolicy.ServiceBranch
        SelectedServiceBranch = _currentPolicy.ServiceBranch
        SelectedFeatureUpdatesDelay = _currentPolicy.FeatureUpdatesDelay
        SelectedQualityUpdatesDelay = _currentPolicy.QualityUpdatesDelay
        ' A new policy can't be linked to groups yet, so no lookup is needed.
        AppliedTo = NO_GROUPS

        PolicyOptionsVisibility = Visibility.Visible
        ChangeEnabled = True
        _loading = False

    End Sub

#Region "Helper Methods"

    Private Function GetUnitOfWork() As IUnitOfWork
        ' Each call creates a separate unit of work from the factory.
        Return _unitOfWorkFactory.CreateUnitOfWork
    End Function


    ''' <summary>
    ''' Converts a stored script GUID into an index in ScriptNames. Without script permission, or
    ''' when the text isn't 36 characters long, it returns 0, which is "None".
    ''' </summary>
    Private Function FindScriptIndex(guid As String) As Integer
        Dim retval As Integer

        If _scriptPermission Then
            If guid.Length = 36 Then

                Try
                    ' If no script has this GUID, script is Nothing and reading ScriptName throws,
                    ' which the Catch turns into 0.
                    Dim script = _scriptsQueryable.FirstOrDefault(Function(i) i.ScriptGuid = guid)
                    Dim idx = ScriptNames.FindIndex(Function(c) c = script.ScriptName)

                    retval = idx
                Catch
                    retval = 0
                End Try
            Else
                retval = 0
            End If
        Else
            retval = 0
        End If
        Return retval
    End Function

    ''' <summary>
    ''' Rebuilds both policy lists from the database in name order and restores the previous
    ''' selection index. The index may now point to a different policy, so callers that need a
    ''' particular policy reselect it by ID.
    ''' </summary>
    Public Sub RefreshPolicyList()
        Dim idx As Integer = SelectedPolicy

        Dim policySource = GetUnitOfWork.InstallSoftwarePolicies.GetAll()
        Dim si = (From ip In policySource
                  Where ip.IsThirdParty = False
                  Select InstallSoftwarePolicyID = ip.ID, ip.Name).ToList.Select(Function(i) New Tuple(Of Integer, String)(i.InstallSoftwarePolicyID, i.Name))

        InstallPolicyNameList = New ObservableCollection(Of PolicyListItem)(si.OrderBy(Function(c) c.Item2).ToList.Select(Function(i) New PolicyListItem(i.Item1, i.Item2)))

        _installPoliciesID = si.OrderBy(Function(c) c.Item2).Select(Function(c) c.Item1).ToList
        SelectedPolicy = idx

    End Sub

    Public Sub BuildAppliedTo()
        AppliedTo = NO_GROUPS
        If _installPoliciesID.Count > 0 Then
            Try
                ' Filters the patch-group links read at setup down to those whose InstallPolicy is
                ' the current ID. Errors reset AppliedTo to NO_GROUPS.
                Dim allAppliesToPolicies = _patchGroupPoliciesQueryable.Where(Function(c) c.InstallPolicy = _currentPolicy.ID)
                Dim appliesToGroups = (From j In allAppliesToPolicies Select j.GroupName).ToList.OrderBy(Function(c) c).ToList
                Dim newAppliedTo = AppliedTo
                For Each item In appliesToGroups
                    ' The first name replaces the placeholder and later names go on new lines. For
                    ' example, groups "B" and "A" give "A", a newline, then "B".
                    If newAppliedTo = NO_GROUPS Then
                        newAppliedTo = item
                    Else
                        newAppliedTo &= Environment.NewLine & item
                    End If
                Next
                AppliedTo = newAppliedTo
            Catch
                AppliedTo = NO_GROUPS
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Checks the schedule only when SelectedDay is 8 and the days-after action is off. Otherwise
    ''' it hides the error. When neither dates nor days is active, the error state is left as it
    ''' was.
    ''' </summary>
    Public Sub ValidateSchedule()
        If SelectedDay = 8 AndAlso Not _daysAfterAction Then
            If _datesAction Then
                ' AndAlso binds tighter than OrElse, so the check means (no dates and no last day)
                ' or no months. For example, zero dates with LastDay on and some months selected
                ' passes.
                If _calendarVM.SelectedDays = 0 AndAlso Not _calendarVM.LastDay OrElse _monthSelectorVM.SelectedMonths = 0 Then
                    ScheduleErrorVisibility = Visibility.Visible
                    ScheduleError = "At least one date and monthly occurrence, or Last Day of Month must be selected in order to complete the schedule."
                Else
                    ScheduleErrorVisibility = Visibility.Hidden
                End If
            ElseIf _daysAction Then
                ' The days mode needs a nonzero occurrence, day selection and month selection, and
                ' any zero shows the error.
                If _daySelectionVM.Occurences = 0 OrElse _daySelectionVM.Days = 0 OrElse _monthSelectorVM.SelectedMonths = 0 Then
                    ScheduleErrorVisibility = Visibility.Visible
                    ScheduleError = "At least one occurrence and day must be selected in order to complete the schedule."
                Else
                    ScheduleErrorVisibility = Visibility.Hidden
                End If
            End If
            Return
        Else
            ScheduleErrorVisibility = Visibility.Hidden
        End If
    End Sub

    Public Sub SetChanges()
        ' Called by the child view models through _setChanges whenever the user edits them.
        ChangeEnabled = True
        ValidateSchedule()
    End Sub

    ''' <summary>
    ''' Inserts a new policy or updates an existing one through a single unit of work, then writes
    ''' the matching audit entries.
    ''' </summary>
    Private Sub SavePolicyWork(savePolicy As InstallSoftwarePolicy)
        Dim unitOfWork = GetUnitOfWork()
        If savePolicy.ID = -1 Then
            ' ID -1 is only the in-memory mark for a new policy, so it is reset to 0 before the
            ' insert. The audit entry then reads savePolicy.ID after the commit.
            savePolicy.ID = 0
            unitOfWork.InstallSoftwarePolicies.Add(savePolicy)
            unitOfWork.CommitChanges(False)

            g_Audit.AuditAction("New Microsoft Update Policy was added", 155, savePolicy.ID, objdbfrm, "", "", "")
        Else
            ' Reads the stored row through a separate unit of work before the update, so the audit
            ' can compare old and new values.
            Dim origPolicy = GetUnitOfWork().InstallSoftwarePolicies.GetAll.FirstOrDefault(Function(p) p.ID = savePolicy.ID)
            unitOfWork.InstallSoftwarePolicies.Update(savePolicy)
            unitOfWork.CommitChanges(False)

            PolicyEditAuditAction(origPolicy, savePolicy)
        End If
    End Sub

#Region "Policy Audit"

    ''' <summary>
    ''' Always writes one general "edited" entry. It adds one detailed entry for each of the service
    ''' branch, feature delay and quality delay that differs. The branch entry shows descriptions
    ''' from ServiceBranches, and the delays are shown as stored, with -1 for "Do Nothing".
    ''' </summary>
    Private Sub PolicyEditAuditAction(originalPolicy As InstallSoftwarePolicy, changedPolicy As InstallSoftwarePolicy)
        g_Audit.AuditAction("Microsoft Update Policy " & changedPolicy.Name & " was edited",
                            158, changedPolicy.ID, objdbfrm, "", "", "")

        If originalPolicy.ServiceBranch <> changedPolicy.ServiceBranch Then
            g_Audit.AuditAction("Microsoft Update Policy " & changedPolicy.Name & " was edited",
                                158, changedPolicy.ID, objdbfrm, "", MireVia.ControlCenter.Classes.Constants.MicrosoftPolicyBranchReadinessGuid.ToString,
                                String.Format("Service Branch has been updated from {0} to {1}.", ServiceBranches(originalPolicy.ServiceBranch), ServiceBranches(changedPolicy.ServiceBranch)))
        End If

        If originalPolicy.FeatureUpdatesDelay <> changedPolicy.FeatureUpdatesDelay Then
            g_Audit.AuditAction("Microsoft Update Policy " & changedPolicy.Name & " was edited",
                                158, changedPolicy.ID, objdbfrm, "", MireVia.ControlCenter.Classes.Constants.MicrosoftPolicyFeatureUpdateDefermentGuid.ToString,
                                String.Format("Feature Update Deferment has been updated from {0} to {1} days.", originalPolicy.FeatureUpdatesDelay, changedPolicy.FeatureUpdatesDelay))
        End If

        If originalPolicy.QualityUpdatesDelay <> changedPolicy.QualityUpdatesDelay Then
            g_Audit.AuditAction("Microsoft Update Policy " & changedPolicy.Name & " was edited",
                                158, changedPolicy.ID, objdbfrm, "", MireVia.ControlCenter.Classes.Constants.MicrosoftPolicyQualityUpdateDefermentGuid.ToString,
                                String.Format("Quality Update Deferment has been updated from {0} to {1} days.", originalPolicy.QualityUpdatesDelay, changedPolicy.QualityUpdatesDelay))
        End If
    End Sub

#End Region

#End Region

#Region "Update Methods"

    ''' <summary>
    ''' Prompts once and saves on Yes. If an unsaved ID -1 entry remains afterwards, because the
    ''' user declined or the save stopped, it is dropped and the selection moves to the first
    ''' policy.
    ''' </summary>
    Public Overrides Sub SaveChanges()
        _showOverlayAction()
        If DialogService.ShowDialog("Save pending changes?", "Save Changes", Services.IDialogService.DialogButtons.YesNo, Nothing) = Services.IDialogService.DialogResult.Yes Then
            SavePolicyAction(Nothing, False)
        End If
        If InstallPolicyNameList.Last.ID = -1 Then
            ChangeEnabled = False
            SelectedPolicy = 0
            InstallPolicyNameList.RemoveAt(InstallPolicyNameList.Count - 1)
        End If

        _hideOverlayAction()
        ChangeEnabled = False
    End Sub

    ''' <summary>
    ''' Forces a full reload through AfterInitialCreationSetup and shows the first policy. It then
    ''' clears the inherited changes flag so no pending edits remain.
    ''' </summary>
    Public Sub Refresh()
        ChangeEnabled = False
        _loading = True

        AfterInitialCreationSetup(True)

        If _installPoliciesID.Count > 0 Then
            SelectedPolicy = 0
            ShowPolicy()
        End If
        changes = False
    End Sub

#End Region

End Class
End Namespace
