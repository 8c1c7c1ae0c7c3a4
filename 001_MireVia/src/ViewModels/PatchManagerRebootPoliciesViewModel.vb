' Edits reboot policies for patch management. It loads the saved policies and the lookup lists
' (scripts, alert templates, ticket and report categories) through a fresh unit of work per query.
' It shows one policy at a time in bindable properties and writes it back on save. Setters flag
' unsaved changes only while _loading is off, so ShowPolicy and ShowNewPolicy raise that flag
' while they copy a policy into the properties. A new, unsaved policy carries ID -1 and sits as
' the last entry of RebootPolicyNameList until it is saved or dropped, while checkboxes feed two
' integer masks through ToggleOption and ValidateSchedule's error visibility gates saving.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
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
Public Class PatchManagerRebootPoliciesViewModel
    Inherits PageViewModelBase
    ''' <summary>
    ''' Starts True, so assignments made before the first load do not count as user edits. Most
    ''' setters check it before touching ChangeEnabled.
    ''' </summary>
    Private _loading As Boolean = True
    Private _unitOfWorkFactory As IUnitOfWorkFactory
    ''' <summary>
    ''' Holds policy IDs in the same name order as RebootPolicyNameList, so SelectedPolicy indexes
    ''' both. It has no entry for a new policy's placeholder, so while one exists its Count equals
    ''' the placeholder's list index.
    ''' </summary>
    Private _rebootPoliciesID As List(Of Integer)
    ''' <summary>
    ''' Holds the policy on screen. SavePolicyAction copies the properties into this object and
    ''' SavePolicyWork adds or updates it; ID -1 means it has not been saved yet.
    ''' </summary>
    Private _currentPolicy As New RebootPolicy
    ''' <summary>
    ''' Becomes the policy's Options on save, as _workstationMask becomes
    ''' WorkstationSuppressedOptions. Both are copied from the policy on load and are then changed
    ''' through ToggleOption by the checkbox setters outside loading, so they match the checkboxes
    ''' only if both start from the same policy.
    ''' </summary>
    Private _optionsMask As Integer
    Private _workstationMask As Integer
    ''' <summary>
    ''' Set by whichever reboot action property was last set True and saved as RebootAction;
    ''' _selectedCustomAction does the same for the dates/days choice and is saved as CustomAction.
    ''' </summary>
    Private _selectedRebootAction As Integer
    Private _selectedCustomAction As Integer
    ''' <summary>
    ''' Declared before the child view model fields further down because VB runs field initializers
    ''' in declaration order. Those fields pass this delegate to their constructors; declared later,
    ''' it would still be Nothing when they are built.
    ''' </summary>
    Private _setChanges As Action = AddressOf SetChanges
    Private _backAction As Action
    Private _showOverlayAction As Action
    Private _hideOverlayAction As Action
    Private _showLoadAction As Action
    Private _hideLoadAction As Action
    Private _scriptPermission As Boolean
    Private _initialSetupNeeded As Boolean
    ''' <summary>
    ''' True while SavePolicyWork runs, so the ShowPolicy it calls does not ask "Save pending
    ''' changes?" again in the middle of the save.
    ''' </summary>
    Private saveThreadActive As Boolean
    ''' <summary>
    ''' Each entry is (script name, maintenance flag, script GUID), with a pseudo entry at index 0.
    ''' ToggleMaintenanceScriptsAction filters this list into ScriptsCollection.
    ''' </summary>
    Private _allScripts As IList(Of Tuple(Of String, Integer?, String))

    ''' <summary>
    ''' Only stores the callbacks and reads the scripts-editor permission, once. No data is loaded
    ''' until AfterInitialCreationSetup runs, and _initialSetupNeeded lets that happen once.
    ''' </summary>
    Public Sub New(ByRef UnitOfWorkFactory As IUnitOfWorkFactory, backAction As Action, showOverlayAction As Action, hideOverlayAction As Action, showLoad As Action, hideLoad As Action)
        Me._unitOfWorkFactory = UnitOfWorkFactory
        _scriptPermission = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ScriptsEditor)
        Me._backAction = backAction
        Me._showOverlayAction = showOverlayAction
        Me._hideOverlayAction = hideOverlayAction
        Me._showLoadAction = showLoad
        Me._hideLoadAction = hideLoad
        Me._initialSetupNeeded = True
    End Sub

    ''' <summary>
    ''' Loads everything on the first call, or again when refresh is True, then shows the policy at
    ''' list index policy; later calls without refresh do nothing. Example: policies "B" (ID 4) and
    ''' "A" (ID 9) with policy 0 give _rebootPoliciesID {9, 4} and show policy 9.
    ''' </summary>
    Public Sub AfterInitialCreationSetup(Optional refresh As Boolean = False, Optional policy As Integer = 0)
        If _initialSetupNeeded OrElse refresh Then
            Dim rps As IEnumerable(Of Tuple(Of Integer, String))
            ' Sorted by name here and sorted by name again below. OrderBy is stable, so list
            ' position i and _rebootPoliciesID(i) name the same policy. rps stays a deferred query
            ' over the materialized list, so reading it twice does not query the database again.
            rps = (From p In GetUnitOfWork().RebootPolicies.GetAll()
                   Select New With {.ID = p.ID, .Name = p.Name}).ToList.OrderBy(Function(a) a.Name) _
                    .Select(Function(a) Tuple.Create(a.ID, a.Name))
            _rebootPoliciesID = rps.Select(Function(x) x.Item1).ToList()

            RebootPolicyNameList = New ObservableCollection(Of PolicyListItem)(rps.OrderBy(Function(p) p.Item2).Select(Function(i) New PolicyListItem(i.Item1, i.Item2)))

            If _scriptPermission Then
                ' Scripts are ordered by ScriptName. SavePolicyAction re-queries them in the same
                ' order and indexes with SelectedBeforeScript - 1, so this ordering and the "None"
                ' entry at index 0 must change together.
                Dim scripts As IList(Of EvvaLin.Data.Models.LT_Script) =
                (From s In GetUnitOfWork().CurrentScripts.GetAll()
                 Order By s.ScriptName).ToList

                Dim names As List(Of String) =
                (From c In scripts
                 Select New With {.ScriptName = c.ScriptName}).ToList _
                    .Select(Function(a) a.ScriptName).ToList()
                ' "None" at index 0 shifts every script by one: ScriptNames(3) is scripts(2).
                names.Insert(0, "None")
                ScriptNames = names

                _allScripts = (From c In scripts
                               Select New With {.ScriptName = c.ScriptName, .MaintenanceScript = c.MaintenanceScript, .ScriptGuid = c.ScriptGuid}).ToList _
                                .Select(Function(s) Tuple.Create(s.ScriptName, s.MaintenanceScript, s.ScriptGuid)).ToList()
                ' The "None" entry gets maintenance flag 1 so it survives the maintenance-only
                ' filter, and an empty GUID so picking it saves AfterScript as "".
                _allScripts.Insert(0, Tuple.Create("None", CType(1, Integer?), ""))
            Else
                ' Without permission each list holds a single message entry. Its flag -1 keeps it
                ' out of the maintenance-only list, and saving leaves the policy's script fields
                ' as they were loaded.
                ScriptNames = New List(Of String)({"Insufficient Permissions to View Scripts"})

                _allScripts = New List(Of Tuple(Of String, Integer?, String))()
                _allScripts.Add((Tuple.Create("Insufficient Permissions to View Scripts", CType(-1, Integer?), "")))
            End If

            ' Pairs each template's AlertActionId with its name. ShowPolicy matches SelectedAlert
            ' by that ID, and saving writes Item1 back.
            Alerts = (From a In GetUnitOfWork().AlertTemplates.GetAll()
                      Order By a.Name
                      Select New With {.Name = a.Name, .AlertActionID = a.AlertActionId}).ToList _
                        .Select(Function(a) Tuple.Create(a.AlertActionID, a.Name)).ToList()
            ' Both category lists hold sorted names only. At save time the selected index is
            ' turned back into an ID by sorting the categories the same way again, so these sorts
            ' must match those in SavePolicyAction.
            TicketCategoryNames = (From c In GetUnitOfWork().InfoCategories.GetAll()
                                   Select New With {.CategoryName = c.CategoryName}).ToList _
                                    .Select(Function(a) a.CategoryName).OrderBy(Function(sn) sn).ToList()
            ReportCategoryNames = (From c In GetUnitOfWork().ReportCategories.GetAll()
                                   Select New With {.Name = c.Name}).ToList _
                                    .Select(Function(a) a.Name).OrderBy(Function(sn) sn).ToList()

            ' Clearing ChangeEnabled also clears the changes flag, so the ShowPolicy below skips
            ' its "Save pending changes?" prompt and Cancel starts disabled.
            _loading = True
            ChangeEnabled = False
            If _rebootPoliciesID.Count > 0 Then
                SelectedPolicy = policy
                ShowPolicy()
            End If
            ' Runs even when there are no policies, so the schedule error state fits the empty
            ' form. ConfigEnabled follows the patch manager permission.
            ValidateSchedule()
            ConfigEnabled = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.PatchManager)
            _loading = False
            _hideLoadAction.Invoke()
            _initialSetupNeeded = False
        End If
    End Sub

#Region "Properties"

    Private _name As String
    Private _deadlinePromptDuration As String
    Private _forcedReboot As String
    ''' <summary>
    ''' Starts as "" rather than Nothing because the SetMaintenanceOption setter calls
    ''' IgnoreTime.Equals("0") and SavePolicyAction reads IgnoreTime.Length.
    ''' </summary>
    Private _ignoreTime As String = ""
    Private _serverMessage As String
    Private _promptInterval As String
    Private _rebootDeadline As String
    Private _rebootMessage As String
    Private _deadlineMessage As String
    Private _scheduleError As String
    Private _shouldFocusPolicyName As Boolean
    Private _appliedTo As String

    Private _rebootPolicyNameList As ObservableCollection(Of PolicyListItem)
    ''' <summary>
    ''' RefreshPolicyList and AfterInitialCreationSetup replace this collection wholesale; outside
    ''' loading that replacement counts as an edit.
    ''' </summary>
    Public Property RebootPolicyNameList As ObservableCollection(Of PolicyListItem)
        Get
            Return _rebootPolicyNameList
        End Get
        Set(value As ObservableCollection(Of PolicyListItem))
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_rebootPolicyNameList, value)
        End Set
    End Property

    Private _selectedPolicy As Integer
    ''' <summary>
    ''' Holds a position in RebootPolicyNameList and _rebootPoliciesID, not a policy ID. Setting it
    ''' loads nothing; ShowPolicy or LoadPolicyCommand reads it.
    ''' </summary>
    Public Property SelectedPolicy As Integer
        Get
            Return _selectedPolicy
        End Get
        Set(value As Integer)
            SetProperty(_selectedPolicy, value)
        End Set
    End Property

    ''' <summary>
    ''' Most setters below follow this pattern: outside loading a change first sets ChangeEnabled,
    ''' which enables saving and possibly Cancel, and then hands the value to SetProperty.
    ''' </summary>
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

    ''' <summary>
    ''' Numeric fields are kept as text for binding. SavePolicyAction checks them against a
    ''' digits-only pattern when the reboot is suppressed and converts them with ValidateInteger.
    ''' </summary>
    Public Property DeadlinePromptDuration As String
        Get
            Return _deadlinePromptDuration
        End Get
        Set(value As String)
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_deadlinePromptDuration, value)
        End Set
    End Property

    Public Property ForcedReboot As String
        Get
            Return _forcedReboot
        End Get
        Set(value As String)
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_forcedReboot, value)
        End Set
    End Property

    Public Property IgnoreTime As String
        Get
            Return _ignoreTime
        End Get
        Set(value As String)
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_ignoreTime, value)
        End Set
    End Property

    Public Property ServerMessage As String
        Get
            Return _serverMessage
        End Get
        Set(value As String)
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_serverMessage, value)
        End Set
    End Property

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

    Public Property RebootMessage As String
        Get
            Return _rebootMessage
        End Get
        Set(value As String)
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_rebootMessage, value)
        End Set
    End Property

    Public Property DeadlineMessage As String
        Get
            Return _deadlineMessage
        End Get
        Set(value As String)
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_deadlineMessage, value)
        End Set
    End Property

    ''' <summary>
    ''' Holds only the message; ValidateSchedule decides whether it shows by setting
    ''' ScheduleErrorVisibility.
    ''' </summary>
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

    ''' <summary>
    ''' Changing this is not an edit. Save errors on the name and adding a policy set it True so the
    ''' view can move focus to the name box.
    ''' </summary>
    Public Property ShouldFocusPolicyName As Boolean
        Get
            Return _shouldFocusPolicyName
        End Get
        Set(value As Boolean)
            SetProperty(_shouldFocusPolicyName, value)
        End Set
    End Property

    ''' <summary>
    ''' Holds either NO_GROUPS or the patch group names joined by line breaks. RemovePolicyAction
    ''' refuses to delete unless it equals NO_GROUPS.
    ''' </summary>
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

#Region "Combo Boxes"

    ''' <summary>
    ''' Rebuilt on every read from the enum and its Description attributes. ShowPolicy looks up
    ''' SelectedRebootMode by enum value, and saving reads its Item1.
    ''' </summary>
    Public ReadOnly Property RebootModes As List(Of Tuple(Of modEnums.RebootModes, String))
        Get
            Return GetListOfEnumDisplayTextAndValues(Of modEnums.RebootModes)()
        End Get
    End Property

    Private _selectedRebootMode As Tuple(Of modEnums.RebootModes, String)
    Public Property SelectedRebootMode As Tuple(Of modEnums.RebootModes, String)
        Get
            Return _selectedRebootMode
        End Get
        Set(value As Tuple(Of modEnums.RebootModes, String))
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_selectedRebootMode, value)
        End Set
    End Property


    Private _selectedExtension As Integer
    ''' <summary>
    ''' An index into ExtensionTitles, saved unchanged as ExtendReboot: choosing "30" saves 2, not
    ''' 30.
    ''' </summary>
    Public Property SelectedExtension As Integer
        Get
            Return _selectedExtension
        End Get
        Set(value As Integer)
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_selectedExtension, value)
        End Set
    End Property

    Public ReadOnly Property ExtensionTitles As List(Of String)
        Get
            Return New List(Of String)({"10", "20", "30", "40", "50", "60"})
        End Get
    End Property

    Private _selectedDay As Integer
    ''' <summary>
    ''' Day option 8 opens the custom dates/days panel and the extra checks in ValidateSchedule. The
    ''' CustomDaysVisibility setter still collapses the panel unless ScheduledAction is True.
    ''' ValidateSchedule runs after SetProperty because it reads the new SelectedDay.
    ''' </summary>
    Public Property SelectedDay As Integer
        Get
            Return _selectedDay
        End Get
        Set(value As Integer)
            If value = 8 Then
                CustomDaysVisibility = Visibility.Visible
            Else
                CustomDaysVisibility = Visibility.Collapsed
            End If
            SetProperty(_selectedDay, value)
            ValidateSchedule()
            If Not _loading Then
                ChangeEnabled = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lists the names of DayOptions in value order. SelectedDay is an index into this list and is
    ''' saved as the policy's Day.
    ''' </summary>
    Public ReadOnly Property DayOptionTitles As List(Of String)
        Get
            Return [Enum].GetNames(GetType(DayOptions)).ToList()
        End Get
    End Property

    Private _selectedTime As Integer
    ''' <summary>
    ''' The duration index is captured before DurationTitles is replaced and written back
    ''' afterwards, so it survives the list rebuild for the new start time. GetTime gets the
    ''' incoming value, because _selectedTime is stored only at the end.
    ''' </summary>
    Public Property SelectedTime As Integer
        Get
            Return _selectedTime
        End Get
        Set(value As Integer)
            Dim selDur As Integer = _selectedDuration
            DurationTitles = GenerateDurationList(GetTime(value))
            SelectedDuration = selDur
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_selectedTime, value) 'StartTime
        End Set
    End Property

    Public ReadOnly Property TimeTitles As List(Of String)
        Get
            Return GetDescriptionList(GetType(StartTime))
        End Get
    End Property

    Private _selectedDuration As Integer
    ''' <summary>
    ''' An index into DurationTitles, saved as Duration. ShowPolicy sets it after SelectedTime so
    ''' the loaded index replaces the one that setter restored.
    ''' </summary>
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

    Private _selectedAlert As Tuple(Of Integer, String)
    ''' <summary>
    ''' Becomes Nothing when the policy's alert ID is not in Alerts. Saving then refuses a
    ''' suppress-reboot policy, and other reboot actions fall back to the first alert.
    ''' </summary>
    Public Property SelectedAlert As Tuple(Of Integer, String)
        Get
            Return _selectedAlert
        End Get
        Set(value As Tuple(Of Integer, String))
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_selectedAlert, value)
        End Set
    End Property

    Private _alerts As List(Of Tuple(Of Integer, String))
    Public Property Alerts As List(Of Tuple(Of Integer, String))
        Get
            Return _alerts
        End Get
        Set(value As List(Of Tuple(Of Integer, String)))
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_alerts, value)
        End Set
    End Property

    Private _selectedTicketCategory As Integer
    ''' <summary>
    ''' An index into TicketCategoryNames. FindTicketCategoryIndex sets it on load, and
    ''' SavePolicyAction turns it back into a category ID.
    ''' </summary>
    Public Property SelectedTicketCategory As Integer
        Get
            Return _selectedTicketCategory
        End Get
        Set(value As Integer)
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_selectedTicketCategory, value)
        End Set
    End Property

    Private _ticketCategoryNames As List(Of String)
    Public Property TicketCategoryNames As List(Of String)
        Get
            Return _ticketCategoryNames
        End Get
        Set(value As List(Of String))
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_ticketCategoryNames, value)
        End Set
    End Property

    Private _selectedReportCategory As Integer
    Public Property SelectedReportCategory As Integer
        Get
            Return _selectedReportCategory
        End Get
        Set(value As Integer)
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_selectedReportCategory, value)
        End Set
    End Property


    Private _reportCategoryNames As List(Of String)
    Public Property ReportCategoryNames As List(Of String)
        Get
            Return _reportCategoryNames
        End Get
        Set(value As List(Of String))
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_reportCategoryNames, value)
        End Set
    End Property

    Private _selectedBeforeScript As Integer
    ''' <summary>
    ''' An index into ScriptNames, with 0 meaning "None". Saving stores the GUID of the script at
    ''' this index minus one.
    ''' </summary>
    Public Property SelectedBeforeScript As Integer
        Get
            Return _selectedBeforeScript
        End Get
        Set(value As Integer)
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_selectedBeforeScript, value)
        End Set
    End Property

    Private _scriptNames As List(Of String)
    Public Property ScriptNames As List(Of String)
        Get
            Return _scriptNames
        End Get
        Set(value As List(Of String))
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_scriptNames, value)
        End Set
    End Property

    Private _selectedAfterScript As Tuple(Of String, Integer?, String)
    ''' <summary>
    ''' Holds an entry of ScriptsCollection. Its Item3 GUID is saved as AfterScript, and an empty
    ''' GUID means no script.
    ''' </summary>
    Public Property SelectedAfterScript As Tuple(Of String, Integer?, String)
        Get
            Return _selectedAfterScript
        End Get
        Set(value As Tuple(Of String, Integer?, String))
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_selectedAfterScript, value)
        End Set
    End Property

    Private _scriptsCollection As IList(Of Tuple(Of String, Integer?, String))
    ''' <summary>
    ''' Replacing this list does not mark a change, because ToggleMaintenanceScriptsAction rebuilds
    ''' it during loading as well as on user toggles.
    ''' </summary>
    Public Property ScriptsCollection As IList(Of Tuple(Of String, Integer?, String))
        Get
            Return _scriptsCollection
        End Get
        Set(value As IList(Of Tuple(Of String, Integer?, String)))
            SetProperty(_scriptsCollection, value)
        End Set
    End Property

#End Region

#Region "Checkboxes"

    Private _rebootPriorOption As Boolean
    ''' <summary>
    ''' Outside loading, each change passes the options mask through ToggleOption with this option's
    ''' flag without reading the new value. The same holds for the other checkbox setters, each with
    ''' its own flag and mask.
    ''' </summary>
    Public Property RebootPriorOption As Boolean
        Get
            Return _rebootPriorOption
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _optionsMask = ToggleOption(PatchingOptions.RAF_RebootPrior, _optionsMask)
            End If
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_rebootPriorOption, value)
        End Set
    End Property

    Private _setMaintenanceOption As Boolean
    ''' <summary>
    ''' ShowPolicy assigns this after IgnoreTime and both ignore options, so the defaults below test
    ''' the loaded values instead of being overwritten by them.
    ''' </summary>
    Public Property SetMaintenanceOption As Boolean
        Get
            Return _setMaintenanceOption
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _optionsMask = ToggleOption(PatchingOptions.RAF_SetMaintenance, _optionsMask)
            End If
            ' These defaults also run while loading. Turning maintenance on with ignore time "0"
            ' gives "15". If neither ignore option is checked, both get checked and their mask
            ' bits are set, by the nested setters outside loading and below while loading.
            If value Then
                If IgnoreTime.Equals("0") Then
                    IgnoreTime = "15"
                End If
                If Not IgnoreAlertsOption AndAlso Not IgnoreScriptsOption Then
                    IgnoreAlertsOption = True
                    IgnoreScriptsOption = True
                    If _loading Then
                        _optionsMask = ToggleOption(PatchingOptions.RAF_IgnoreAlerts, _optionsMask)
                        _optionsMask = ToggleOption(PatchingOptions.RAF_IgnoreOtherScripts, _optionsMask)
                    End If
                End If
                MaintenanceOptionVisibility = Visibility.Visible
            Else
                MaintenanceOptionVisibility = Visibility.Collapsed
            End If
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_setMaintenanceOption, value)
        End Set
    End Property


    Private _ignoreAlertsOption As Boolean
    ''' <summary>
    ''' SavePolicyAction requires this or IgnoreScriptsOption when maintenance is set and the reboot
    ''' action is not suppress.
    ''' </summary>
    Public Property IgnoreAlertsOption As Boolean
        Get
            Return _ignoreAlertsOption
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _optionsMask = ToggleOption(PatchingOptions.RAF_IgnoreAlerts, _optionsMask)
            End If
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_ignoreAlertsOption, value)
        End Set
    End Property

    Private _ignoreScriptsOption As Boolean
    ''' <summary>
    ''' Together with SetMaintenanceOption, this makes ToggleMaintenanceScriptsAction limit
    ''' ScriptsCollection to maintenance scripts.
    ''' </summary>
    Public Property IgnoreScriptsOption As Boolean
        Get
            Return _ignoreScriptsOption
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _optionsMask = ToggleOption(PatchingOptions.RAF_IgnoreOtherScripts, _optionsMask)
            End If
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_ignoreScriptsOption, value)
        End Set
    End Property

    Private _wakeToRebootOption As Boolean
    ''' <summary>
    ''' The three workstation checkboxes use _workstationMask, which is saved as
    ''' WorkstationSuppressedOptions.
    ''' </summary>
    Public Property WakeToRebootOption As Boolean
        Get
            Return _wakeToRebootOption
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _workstationMask = ToggleOption(PatchingOptions.RAF_WS_WakeIfSleeping, _workstationMask)
            End If
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_wakeToRebootOption, value)
        End Set
    End Property

    Private _noUserRebootOption As Boolean
    Public Property NoUserRebootOption As Boolean
        Get
            Return _noUserRebootOption
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _workstationMask = ToggleOption(PatchingOptions.RAF_WS_NoUser, _workstationMask)
            End If
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_noUserRebootOption, value)
        End Set
    End Property

    Private _doNotRebootPresentationOption As Boolean
    Public Property DoNotRebootPresentationOption As Boolean
        Get
            Return _doNotRebootPresentationOption
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _workstationMask = ToggleOption(PatchingOptions.RAF_WS_IfNoPresentation, _workstationMask)
            End If
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_doNotRebootPresentationOption, value)
        End Set
    End Property

    Private _scriptFailOption As Boolean
    Public Property ScriptFailOption As Boolean
        Get
            Return _scriptFailOption
        End Get
        Set(value As Boolean)
            If Not _loading Then
                _optionsMask = ToggleOption(PatchingOptions.RAF_ScriptFailsToRunAllowReboot, _optionsMask)
            End If
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_scriptFailOption, value)
        End Set
    End Property

#End Region

#Region "Reboot Actions"

    Private _suppressRebootAction As Boolean
    ''' <summary>
    ''' The four reboot action properties act as one choice: only setting one True changes
    ''' _selectedRebootAction and the panels, and setting one False just stores the flag. Suppress
    ''' hides the custom days, reboot action and script panels.
    ''' </summary>
    Public Property SuppressRebootAction As Boolean
        Get
            Return _suppressRebootAction
        End Get
        Set(value As Boolean)
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_suppressRebootAction, value)

            If value Then
                CustomDaysVisibility = Visibility.Collapsed
                RebootActionVisibility = Visibility.Collapsed
                ScriptVisibility = Visibility.Collapsed
                _selectedRebootAction = RebootActions.SuppressReboot
            End If
        End Set
    End Property

    Private _afterPatchAction As Boolean
    Public Property AfterPatchAction As Boolean
        Get
            Return _afterPatchAction
        End Get
        Set(value As Boolean)
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_afterPatchAction, value)

            If value Then
                CustomDaysVisibility = Visibility.Collapsed
                RebootActionVisibility = Visibility.Visible
                ScriptVisibility = Visibility.Visible
                _selectedRebootAction = RebootActions.AfterPatch
            End If
        End Set
    End Property

    Private _scheduledAction As Boolean
    ''' <summary>
    ''' SetProperty comes first because both ValidateSchedule and the CustomDaysVisibility setter
    ''' read ScheduledAction. Stored later, the custom panel would stay collapsed and validation
    ''' would treat the policy as unscheduled.
    ''' </summary>
    Public Property ScheduledAction As Boolean
        Get
            Return _scheduledAction
        End Get
        Set(value As Boolean)
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_scheduledAction, value)
            ValidateSchedule()

            If value Then
                If _selectedDay = 8 Then
                    CustomDaysVisibility = Visibility.Visible
                Else
                    CustomDaysVisibility = Visibility.Collapsed
                End If
                RebootActionVisibility = Visibility.Visible
                ScriptVisibility = Visibility.Visible
                _selectedRebootAction = RebootActions.Scheduled
            End If
        End Set
    End Property

    Private _disableRebootWindowAction As Boolean
    Public Property DisableRebootWindowAction As Boolean
        Get
            Return _disableRebootWindowAction
        End Get
        Set(value As Boolean)
            If Not _loading Then
                ChangeEnabled = True
            End If
            SetProperty(_disableRebootWindowAction, value)

            If value Then
                CustomDaysVisibility = Visibility.Collapsed
                RebootActionVisibility = Visibility.Visible
                ScriptVisibility = Visibility.Visible
                _selectedRebootAction = RebootActions.DoNotReboot
            End If
        End Set
    End Property


#End Region

#Region "Custom Schedule Options"

    Private _datesAction As Boolean
    ''' <summary>
    ''' ValidateSchedule reads _datesAction and _daysAction directly, so it runs after the field is
    ''' stored. DaysAction below does the same.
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
                _selectedCustomAction = CustomActions.Dates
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
                _selectedCustomAction = CustomActions.Days
            End If
            ValidateSchedule()
        End Set
    End Property

    ''' <summary>
    ''' Each child view model receives the SetChanges callback, which marks the policy changed and
    ''' reruns ValidateSchedule.
    ''' </summary>
    Private _calendarVM As CalendarViewModel = New CalendarViewModel(_setChanges)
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

    Private _daySelectionVM As DaySelectionViewModel = New DaySelectionViewModel(_setChanges)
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

    Private _monthSelectorVM As MonthSelectorViewModel = New MonthSelectorViewModel(_setChanges)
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


#End Region

#Region "Visibilities"

    Private _customDaysVisibility As Visibility = Visibility.Collapsed
    ''' <summary>
    ''' Unless ScheduledAction is True the value is forced to Collapsed, so callers may ask for
    ''' Visible without checking the reboot action.
    ''' </summary>
    Public Property CustomDaysVisibility As Visibility
        Get
            Return _customDaysVisibility
        End Get
        Set(value As Visibility)
            If Not ScheduledAction Then
                value = Visibility.Collapsed
            End If
            SetProperty(_customDaysVisibility, value)
        End Set
    End Property

    Private _maintenanceOptionVisibility As Visibility = Visibility.Collapsed
    Public Property MaintenanceOptionVisibility As Visibility
        Get
            Return _maintenanceOptionVisibility
        End Get
        Set(value As Visibility)
            SetProperty(_maintenanceOptionVisibility, value)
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

    Private _scheduleErrorVisibility As Visibility = Visibility.Hidden
    ''' <summary>
    ''' SavePolicyAction refuses to save while this is Visible, and only ValidateSchedule sets it.
    ''' </summary>
    Public Property ScheduleErrorVisibility As Visibility
        Get
            Return _scheduleErrorVisibility
        End Get
        Set(value As Visibility)
            SetProperty(_scheduleErrorVisibility, value)
        End Set
    End Property

    Private _rebootActionVisibility As Visibility = Visibility.Hidden
    Public Property RebootActionVisibility As Visibility
        Get
            Return _rebootActionVisibility
        End Get
        Set(value As Visibility)
            SetProperty(_rebootActionVisibility, value)
        End Set
    End Property

    Private _scriptVisibility As Visibility = Visibility.Hidden
    Public Property ScriptVisibility As Visibility
        Get
            Return _scriptVisibility
        End Get
        Set(value As Visibility)
            SetProperty(_scriptVisibility, value)
        End Set
    End Property

    Private _maintenanceScriptsVisibility As Visibility = Visibility.Hidden
    Public Property MaintenanceScriptsVisibility As Visibility
        Get
            Return _maintenanceScriptsVisibility
        End Get
        Set(value As Visibility)
            SetProperty(_maintenanceScriptsVisibility, value)
        End Set
    End Property

#End Region

#Region "Enabled"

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
    ''' Also sets the changes flag that drives the "Save pending changes?" prompts. Cancel is
    ''' enabled only for changes to a saved policy, because a new policy (ID -1) has nothing stored
    ''' to go back to.
    ''' </summary>
    Public Property ChangeEnabled As Boolean
        Get
            Return _changeEnabled
        End Get
        Set(value As Boolean)
            changes = value
            If value Then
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

#End Region

#End Region

#Region "Inject"

    ''' <summary>
    ''' Every prompt and error in this class goes through this replaceable service, each one between
    ''' the show and hide overlay callbacks.
    ''' </summary>
    Property DialogService As IDialogService = New DialogService()

#End Region

    ''' <summary>
    ''' Created when the object is built; the getter rebuilds it only if the field has been cleared.
    ''' </summary>
    Private _toggleMaintenanceScripts As ICommand = New RelayCommand(AddressOf ToggleMaintenanceScriptsAction)
    Public ReadOnly Property ToggleMaintenanceScriptsCommand As ICommand
        Get
            If _toggleMaintenanceScripts Is Nothing Then
                _toggleMaintenanceScripts = New RelayCommand(AddressOf ToggleMaintenanceScriptsAction)
            End If
            Return _toggleMaintenanceScripts
        End Get
    End Property
    ''' <summary>
    ''' With maintenance and ignore-scripts both on, only scripts flagged 1 plus "None" are offered
    ''' as after-reboot scripts. When not loading and the chosen after script is a real script
    ''' outside that list, the user is asked: No unticks IgnoreScriptsOption and returns without
    ''' changing the list; Yes resets the choice to "None".
    ''' </summary>
    Private Sub ToggleMaintenanceScriptsAction(prop As Object)
        Dim maintenanceScripts As List(Of Tuple(Of String, Integer?, String))
        If SetMaintenanceOption AndAlso IgnoreScriptsOption Then
            ' Example: entries flagged 1, 0 and 1 keep the first and third; "None" is flagged 1
            ' and is kept.
            maintenanceScripts = _allScripts.Where(Function(s) s.Item2 = 1).ToList

            ' Contains uses Tuple value equality, so the chosen entry matches an equal entry even
            ' when it came from an earlier list.
            If Not _loading AndAlso SelectedAfterScript IsNot Nothing AndAlso SelectedAfterScript.Item3.Length > 0 AndAlso
                Not maintenanceScripts.Contains(SelectedAfterScript) Then
                _showOverlayAction.Invoke()
                If DialogService.ShowDialog("The selected After Reboot Script is not a maintenance script and will not be able to run if maintenance mode is set to ignore scripts. Would you like to set maintenance mode to ignore scripts anyway?",
                                        "Policy Save Warning",
                                        IDialogService.DialogButtons.YesNo, Nothing) = IDialogService.DialogResult.No Then
                    ' Outside loading this setter also passes the options mask through
                    ' ToggleOption, so the mask follows the checkbox the user just ticked.
                    IgnoreScriptsOption = False
                    _hideOverlayAction.Invoke()
                    Exit Sub
                Else
                    _hideOverlayAction.Invoke()
                    ' With script permission, the entry with an empty GUID is the "None" entry
                    ' added during setup.
                    SelectedAfterScript = _allScripts.SingleOrDefault(Function(s) s.Item3 = "")
                End If
            End If
            MaintenanceScriptsVisibility = Visibility.Visible
        Else
            maintenanceScripts = _allScripts.ToList

            MaintenanceScriptsVisibility = Visibility.Hidden
        End If
        ' The early Exit Sub on a No answer skips this line, so the previous collection stays in
        ' place.
        ScriptsCollection = maintenanceScripts
    End Sub

#Region "PageActions"

#Region "Load"

    Private _loadPolicy As New RelayCommand(AddressOf LoadPolicyAction)
    Public ReadOnly Property LoadPolicyCommand As ICommand
        Get
            Return _loadPolicy
        End Get
    End Property

    ''' <summary>
    ''' Reloads the selected policy from the database, dropping unsaved edits unless the user saves
    ''' at the prompt ShowPolicy shows.
    ''' </summary>
    Private Sub LoadPolicyAction(prop As Object)
        _loading = True
        ShowPolicy()
        _loading = False
    End Sub

#End Region

#Region "Save"

    Private _savePolicy As New RelayCommand(AddressOf SavePolicyAction)

    Public ReadOnly Property SavePolicyCommand As ICommand
        Get
            Return _savePolicy
        End Get
    End Property

    ''' <summary>
    ''' Runs the checks in order and stops at the first failure with one error dialog. Then it
    ''' blanks the schedule of unscheduled policies, copies every property into _currentPolicy and
    ''' passes it to SavePolicyWork.
    ''' </summary>
    Private Sub SavePolicyAction(prop As Object, Optional NoRefresh As Boolean = False)
        ShouldFocusPolicyName = False
        ' The list holds saved names plus any placeholder, so a match on another ID is a clash.
        ' Example: editing ID 7 named "A" passes when "A" belongs to ID 7 and fails when it
        ' belongs to ID 3.
        Dim dupeCheck As PolicyListItem = (From p In RebootPolicyNameList
                                           Where p.Name = Name).FirstOrDefault()
        If dupeCheck IsNot Nothing AndAlso dupeCheck.ID <> _currentPolicy.ID Then
            _showOverlayAction.Invoke()
            DialogService.ShowDialog("A policy already exists with this name.",
                                        "Policy Save Error",
                                        IDialogService.DialogButtons.OK, Nothing)
            _hideOverlayAction.Invoke()
            ShouldFocusPolicyName = True
            Exit Sub
        End If

        'Check if applied Alerts is Nothing
        If _selectedRebootAction = RebootActions.SuppressReboot AndAlso SelectedAlert Is Nothing Then
            ' Only suppress-reboot policies are stopped here; other actions fall back to the first
            ' alert when the fields are copied below.
            _showOverlayAction.Invoke()
            DialogService.ShowDialog("The selected Alert Template is invalid because it no longer exists.",
                                        "Policy Save Error",
                                        IDialogService.DialogButtons.OK, Nothing)
            _hideOverlayAction.Invoke()
            Exit Sub
        End If

        ' An empty list leaves nothing to save into, and a visible schedule error means
        ' ValidateSchedule found the schedule incomplete.
        If RebootPolicyNameList.Count = 0 OrElse ScheduleErrorVisibility = Visibility.Visible Then
            _showOverlayAction.Invoke()
            DialogService.ShowDialog("Issue saving policy. Make sure there are no errors with policy settings.",
                                        "Policy Save Error",
                                        IDialogService.DialogButtons.OK, Nothing)
            _hideOverlayAction.Invoke()
            Exit Sub
        End If

        ' The maintenance checks are skipped for suppressed reboots.
        If SetMaintenanceOption AndAlso Not _selectedRebootAction = RebootActions.SuppressReboot Then
            If Not IgnoreAlertsOption AndAlso Not IgnoreScriptsOption Then
                _showOverlayAction.Invoke()
                DialogService.ShowDialog("Please select an ignore option for maintenance mode",
                                        "Policy Save Error",
                                        IDialogService.DialogButtons.OK, Nothing)
                _hideOverlayAction.Invoke()
                Exit Sub
            End If

            ' Only digits pass, so the parse below sees no sign, space or separator. An empty
            ' string is rejected separately because the pattern finds nothing in it.
            If Not IgnoreTime.Length > 0 OrElse Regex.Matches(IgnoreTime, "[\D]").Count > 0 Then
                _showOverlayAction.Invoke()
                DialogService.ShowDialog("Invalid value for ignore time.",
                                        "Policy Save Error",
                                        IDialogService.DialogButtons.OK, Nothing)
                _hideOverlayAction.Invoke()
                Exit Sub
            End If
            Dim ignoreMinutes As Integer
            ' Digits alone do not suffice: "0" passes the pattern but fails here, and "007" parses
            ' to 7 and passes.
            If Not Integer.TryParse(IgnoreTime, ignoreMinutes) OrElse ignoreMinutes < 1 Then
                _showOverlayAction.Invoke()
                DialogService.ShowDialog("Ignore time must contain a value greater than 0",
                                        "Policy Save Error",
                                        IDialogService.DialogButtons.OK, Nothing)
                _hideOverlayAction.Invoke()
                Exit Sub
            End If
        End If

        If String.IsNullOrWhiteSpace(Name) Then
            _showOverlayAction.Invoke()
            DialogService.ShowDialog("Name cannot be blank.",
                                        "Policy Save Error",
                                        IDialogService.DialogButtons.OK, Nothing)
            _hideOverlayAction.Invoke()
            ShouldFocusPolicyName = True
            Exit Sub
        End If

        ' The pattern ^[0-9]*$ also matches "", so IsNullOrWhiteSpace rejects an empty box first.
        ' "12" passes, while "1.5" and "-3" fail. The three checks apply to suppressed reboots
        ' only.
        If SuppressRebootAction AndAlso
            (String.IsNullOrWhiteSpace(DeadlinePromptDuration) OrElse Not Regex.IsMatch(DeadlinePromptDuration, "^[0-9]*$")) Then
            _showOverlayAction.Invoke()
            DialogService.ShowDialog("Invalid value for deadline prompt duration seconds.",
                                        "Policy Save Error",
                                        IDialogService.DialogButtons.OK, Nothing)
            _hideOverlayAction.Invoke()
            ShouldFocusPolicyName = True
            Exit Sub
        End If

        If SuppressRebootAction AndAlso
            (String.IsNullOrWhiteSpace(PromptInterval) OrElse Not Regex.IsMatch(PromptInterval, "^[0-9]*$")) Then
            _showOverlayAction.Invoke()
            DialogService.ShowDialog("Invalid value for prompt Interval minutes.",
                                        "Policy Save Error",
                                        IDialogService.DialogButtons.OK, Nothing)
            _hideOverlayAction.Invoke()
            ShouldFocusPolicyName = True
            Exit Sub
        End If

        If SuppressRebootAction AndAlso
            (String.IsNullOrWhiteSpace(RebootDeadline) OrElse Not Regex.IsMatch(RebootDeadline, "^[0-9]*$")) Then
            _showOverlayAction.Invoke()
            DialogService.ShowDialog("Invalid value for reboot deadline hours.",
                                        "Policy Save Error",
                                        IDialogService.DialogButtons.OK, Nothing)
            _hideOverlayAction.Invoke()
            ShouldFocusPolicyName = True
            Exit Sub
        End If

        'Handles resetting variables not used
        If Not ScheduledAction Then
            ' Unscheduled policies store fixed schedule values, with the month value matching what
            ' AddPolicyAction gives a new policy. _loading is False here, so these setters mark
            ' changes and SelectedDay reruns ValidateSchedule.
            SelectedDay = DayOptions.None 'None
            SelectedTime = StartTime.Twelve_AM
            SelectedDuration = DurationOptions.Zero_Minutes
            _selectedCustomAction = CustomActions.Dates
            CalendarVM.SelectedDays = 0
            MonthSelectorVM.SelectedMonths = 8190
            CalendarVM.LastDay = False
            DaySelectionVM.Occurences = 0
            DaySelectionVM.Days = 0
        End If

        'Assign values based on toggle
        With _currentPolicy
            ' Every field is rewritten from the view model, so a field left out here keeps
            ' whatever the loaded policy held.
            .Name = Name
            .Options = _optionsMask
            .RebootMode = SelectedRebootMode.Item1
            ' Each ValidateInteger argument is a property passed ByRef, and VB writes it back
            ' through the setter after the call. An invalid box therefore shows "0" after saving.
            .DeadlinePromptDuration = ValidateInteger(DeadlinePromptDuration)
            .ExtendReboot = SelectedExtension
            .RebootAction = _selectedRebootAction
            .CustomAction = _selectedCustomAction
            .Dates = CalendarVM.SelectedDays
            .LastDay = CalendarVM.LastDay
            .Occurrence = DaySelectionVM.Occurences
            .CustomDays = DaySelectionVM.Days
            .Day = SelectedDay
            .StartTime = SelectedTime
            .Duration = SelectedDuration
            .MonthlyOccurrence = MonthSelectorVM.SelectedMonths
            .IgnoreTime = ValidateInteger(IgnoreTime)
            ' Falls back to the first alert template when the policy's alert no longer exists.
            .RebootAlert = If(SelectedAlert Is Nothing, Alerts.First().Item1, SelectedAlert.Item1)
            ' The stored index is turned back into an ID by sorting the categories as in the
            ' setup. Example: names {"Alpha", "Beta"} and index 1 give Beta's Id. The report
            ' category below works the same way.
            .RebootTicketCategory = GetUnitOfWork().InfoCategories.GetAll().
                        ToList.OrderBy(Function(c) c.CategoryName).ToList()(Me.SelectedTicketCategory).Id
            .RebootReportCategory = GetUnitOfWork().ReportCategories.GetAll().
            ToList.OrderBy(Function(c) c.Name).ToList()(Me.SelectedReportCategory).ID
            .ServerAlertMessage = ServerMessage
            .PromptInterval = ValidateInteger(PromptInterval)
            .RebootDeadline = ValidateInteger(RebootDeadline)
            .WorkstationSuppressedOptions = _workstationMask
            .RebootMessage = RebootMessage
            .DeadlineMessage = DeadlineMessage
            ' Without script permission the script lists hold only a message, so BeforeScript and
            ' AfterScript keep their loaded values.
            If _scriptPermission Then
                If Not SelectedBeforeScript = 0 Then
                    ' Example: ScriptNames {"None", "Backup", "Cleanup"} with index 2 saves the
                    ' GUID of sorted script 1, "Cleanup".
                    .BeforeScript = GetUnitOfWork().CurrentScripts.GetAll _
                    .OrderBy(Function(c) c.ScriptName).ToList()(SelectedBeforeScript - 1).ScriptGuid
                Else
                    .BeforeScript = ""
                End If
                If SelectedAfterScript IsNot Nothing AndAlso SelectedAfterScript.Item3.Length > 0 Then
                    .AfterScript = SelectedAfterScript.Item3
                Else
                    .AfterScript = ""
                End If
            End If
        End With

        ' SavePolicyWork adds or updates the policy, refreshes the list and reloads the saved
        ' policy into the form.
        SavePolicyWork(_currentPolicy)

    End Sub

#End Region

#Region "Cancel"

    Private _cancel As New RelayCommand(AddressOf CancelAction)
    Public ReadOnly Property CancelCommand As ICommand
        Get
            Return _cancel
        End Get
    End Property

    ''' <summary>
    ''' Clearing ChangeEnabled first clears the changes flag, so ShowPolicy reloads the stored
    ''' policy without asking to save. Cancel is disabled for a new policy, so the placeholder early
    ''' exit in ShowPolicy is not reached from here.
    ''' </summary>
    Private Sub CancelAction(prop As Object)
        ChangeEnabled = False
        LoadPolicyAction(Nothing)
    End Sub

#End Region

#Region "AddPolicy"

    Private _addPolicy As New RelayCommand(AddressOf AddPolicyAction)
    Public ReadOnly Property AddPolicyCommand As ICommand
        Get
            Return _addPolicy
        End Get
    End Property

    ''' <summary>
    ''' Adds an unsaved placeholder policy at the end of the list and shows it. Pending edits are
    ''' offered for saving first, and any earlier placeholder is dropped, so at most one exists.
    ''' </summary>
    Private Sub AddPolicyAction(prop As Object)
        _loading = True
        If changes And Not saveThreadActive Then
            _showOverlayAction.Invoke()
            If DialogService.ShowDialog("Save pending changes?",
                                        "Save Changes",
                                        IDialogService.DialogButtons.YesNo, Nothing) = IDialogService.DialogResult.Yes Then
                SavePolicyAction(Nothing, True)
            End If
            ' Clearing the flag here keeps ShowNewPolicy below from asking the same question
            ' again.
            ChangeEnabled = False
            If RebootPolicyNameList.Last.ID = -1 Then
                RebootPolicyNameList.RemoveAt(RebootPolicyNameList.Count - 1)
            End If
            _hideOverlayAction.Invoke()
        End If
        ShouldFocusPolicyName = False

        Dim policyNames As List(Of String) = RebootPolicyNameList.Select(Function(n) n.Name).ToList()

        Dim occurrence = 1
        ' Picks the lowest free number: with "New Reboot Policy 1" and "New Reboot Policy 2"
        ' present the new name ends in 3.
        While policyNames.Contains("New Reboot Policy " + occurrence.ToString())
            occurrence += 1
        End While
        _currentPolicy = New RebootPolicy
        _currentPolicy.Name = "New Reboot Policy " + occurrence.ToString()
        ' Other fields keep the defaults of a new RebootPolicy. RebootAlert takes the first
        ' template so SelectedAlert is not Nothing.
        _currentPolicy.MonthlyOccurrence = 8190
        _currentPolicy.RebootAlert = Alerts.First().Item1
        _currentPolicy.ID = -1

        Dim addedPol As New PolicyListItem(-1, _currentPolicy.Name)
        RebootPolicyNameList.Add(addedPol)

        ' The placeholder was just appended, so its index equals the number of saved IDs: with
        ' three saved policies at 0 to 2 it sits at 3.
        SelectedPolicy = _rebootPoliciesID.Count

        ShowNewPolicy()
        ShouldFocusPolicyName = True
        CancelEnabled = False
        _loading = False
    End Sub

#End Region

#Region "DuplicatePolicy"

    Private _duplicatePolicy As New RelayCommand(AddressOf DuplicatePolicyAction)
    Public ReadOnly Property DuplicatePolicyCommand As ICommand
        Get
            Return _duplicatePolicy
        End Get
    End Property

    Private Sub DuplicatePolicyAction(prop As Object)
        If _rebootPoliciesID.Count > 0 Then
            ' While an unsaved placeholder with changes exists, _currentPolicy is that
            ' placeholder, so duplication is refused.
            If changes And RebootPolicyNameList.Last.ID = -1 Then
                _showOverlayAction.Invoke()
                DialogService.ShowDialog("Save new policy before duplication", "Attention", IDialogService.DialogButtons.OK, Nothing)
                _hideOverlayAction.Invoke()
                Exit Sub
            End If
            _loading = True
            With GetUnitOfWork()
                ' A name longer than 250 characters is cut to 250 before "-Copy" is appended, so
                ' the copy fits the 255-character column.
                If _currentPolicy.Name.Length > 250 Then
                    _currentPolicy.Name = _currentPolicy.Name.Substring(0, 250) & "-Copy"
                Else
                    _currentPolicy.Name &= "-Copy"
                End If
                ' Renames the current policy object and adds it through a fresh unit of work. The
                ' committed object's ID is then looked up in the refreshed list to select the
                ' copy.
                .RebootPolicies.Add(_currentPolicy)
                .CommitChanges(False)
            End With
            RefreshPolicyList()
            SelectedPolicy = _rebootPoliciesID.FindIndex(Function(c As Integer) c = _currentPolicy.ID)
            _loading = False
        End If
    End Sub

#End Region

#Region "RemovePolicy"

    Private _removePolicy As New RelayCommand(AddressOf RemovePolicyAction)
    Public ReadOnly Property RemovePolicyCommand As ICommand
        Get
            Return _removePolicy
        End Get
    End Property

    ''' <summary>
    ''' Refuses while the policy is applied to any patch group. A placeholder is removed from the
    ''' list only; a saved policy is deleted, audited and the list refreshed.
    ''' </summary>
    Private Sub RemovePolicyAction(prop As Object)
        If AppliedTo IsNot Nothing AndAlso Not AppliedTo = NO_GROUPS Then
            _showOverlayAction.Invoke()
            DialogService.ShowDialog("Cannot remove policy because it is applied to a patching group.", "Attention", IDialogService.DialogButtons.OK, Nothing)
            _hideOverlayAction.Invoke()
            Exit Sub
        End If

        If _rebootPoliciesID.Count = 0 Then Exit Sub

        Dim result As IDialogService.DialogResult
        _showOverlayAction.Invoke()
        result = DialogService.ShowDialog("Are you sure you want to remove the policy?", "Policy Remove Confirmation", IDialogService.DialogButtons.YesNo, Nothing)

        If result = IDialogService.DialogResult.Yes Then
            _loading = True
            ' A placeholder has no database row, so dropping the list entry and selecting index 0
            ' is enough.
            If RebootPolicyNameList.Last.ID = -1 Then
                ChangeEnabled = False
                RebootPolicyNameList.RemoveAt(RebootPolicyNameList.Count - 1)
                SelectedPolicy = 0
            Else
                Dim unitOfWork As IUnitOfWork = GetUnitOfWork()
                With unitOfWork
                    Dim policy As RebootPolicy = (From c As RebootPolicy In .RebootPolicies.GetAll() Where c.ID = _currentPolicy.ID).FirstOrDefault()
                    .RebootPolicies.Delete(policy)
                    .CommitChanges(False)
                End With

                g_Audit.AuditAction("Reboot Policy " & _currentPolicy.Name & " was removed", AuditAction.ActionType.Deleted, _currentPolicy.ID, objdbfrm, "", "", "")
                RefreshPolicyList()

                ' Example: deleting index 2 of three leaves two IDs, so 2 > 1 selects and loads
                ' index 0. Deleting index 0 shows the policy that moved into position 0.
                If SelectedPolicy > _rebootPoliciesID.Count - 1 Then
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

#End Region

#Region "EnableControls"

#End Region

#End Region

    ''' <summary>
    ''' Loads the policy at SelectedPolicy from the database into the properties while _loading is
    ''' set. If changes are pending it first offers to save them, and it drops any placeholder.
    ''' </summary>
    Public Sub ShowPolicy()
        ' When the placeholder is selected nothing is loaded, so its unsaved fields are not
        ' overwritten.
        If SelectedPolicy > -1 AndAlso RebootPolicyNameList.Count > 0 AndAlso RebootPolicyNameList(SelectedPolicy).ID = -1 Then Exit Sub

        _loading = True

        If changes And Not saveThreadActive Then
            _showOverlayAction.Invoke()
            If DialogService.ShowDialog("Save pending changes?",
                                        "Save Changes",
                                        IDialogService.DialogButtons.YesNo, Nothing) = IDialogService.DialogResult.Yes Then
                ' The target's ID is captured before the save because SavePolicyWork re-sorts the
                ' list and moves SelectedPolicy to the saved policy. Example: renaming "Zeta" to
                ' "Aaa" and then picking "Alpha" at index 0 moves Alpha to index 1, and FindIndex
                ' returns 1.
                Dim targetID As Integer = If(SelectedPolicy > -1 AndAlso SelectedPolicy < _rebootPoliciesID.Count, _rebootPoliciesID(SelectedPolicy), -1)
                SavePolicyAction(Nothing, True)
                If targetID <> -1 Then SelectedPolicy = _rebootPoliciesID.FindIndex(Function(c As Integer) c = targetID)
                ' The ShowPolicy that SavePolicyWork calls ends by clearing _loading, so it is set
                ' again here.
                _loading = True
            End If
            ' Whether or not the user saved, a remaining placeholder is dropped here; after a
            ' successful save the refreshed list no longer has one.
            If RebootPolicyNameList.Last.ID = -1 Then
                RebootPolicyNameList.RemoveAt(RebootPolicyNameList.Count - 1)
            End If
            _hideOverlayAction.Invoke()
        End If

        If SelectedPolicy > -1 And _rebootPoliciesID.Count > 0 Then
            Dim selPolID As Integer = _rebootPoliciesID(SelectedPolicy)
            _currentPolicy = GetUnitOfWork().RebootPolicies.GetAll().FirstOrDefault(Function(i) i.ID = selPolID)
            PolicyOptionsVisibility = Visibility.Visible
        Else
            _currentPolicy = New RebootPolicy
            PolicyOptionsVisibility = Visibility.Collapsed
        End If

        ' This must come before the checkbox assignments below. With _loading set they leave the
        ' masks alone, so these copies are what get saved if the user changes nothing.
        _optionsMask = _currentPolicy.Options
        _workstationMask = _currentPolicy.WorkstationSuppressedOptions

        Name = _currentPolicy.Name
        SelectedRebootMode = RebootModes.FirstOrDefault(Function(t) t.Item1 = _currentPolicy.RebootMode)
        DeadlinePromptDuration = _currentPolicy.DeadlinePromptDuration.ToString()

        ' Only the matching action flag is set True; a value outside these four cases leaves the
        ' flags as they were.
        Select Case _currentPolicy.RebootAction
            Case RebootActions.SuppressReboot
                SuppressRebootAction = True
            Case RebootActions.AfterPatch
                AfterPatchAction = True
            Case RebootActions.Scheduled
                ScheduledAction = True
            Case RebootActions.DoNotReboot
                DisableRebootWindowAction = True
        End Select

        SelectedExtension = _currentPolicy.ExtendReboot

        Select Case _currentPolicy.CustomAction
            Case CustomActions.Dates
                DatesAction = True
            Case CustomActions.Days
                DaysAction = True
        End Select
        CalendarVM.SelectedDays = _currentPolicy.Dates
        ' The stored LastDay goes through CInt, and any nonzero result counts as True.
        CalendarVM.OrigLastDay = CInt(_currentPolicy.LastDay)
        CalendarVM.LastDay = (If(CalendarVM.OrigLastDay <> 0, True, False))
        DaySelectionVM.Occurences = _currentPolicy.Occurrence
        DaySelectionVM.Days = _currentPolicy.CustomDays
        MonthSelectorVM.SelectedMonths = _currentPolicy.MonthlyOccurrence
        ' SelectedDay reruns ValidateSchedule, and SelectedTime rebuilds DurationTitles before
        ' SelectedDuration takes the loaded index.
        SelectedDay = _currentPolicy.Day
        SelectedTime = _currentPolicy.StartTime
        SelectedDuration = _currentPolicy.Duration
        IgnoreTime = _currentPolicy.IgnoreTime.ToString()

        RebootPriorOption = CheckBit(PatchingOptions.RAF_RebootPrior, _currentPolicy.Options)
        IgnoreAlertsOption = CheckBit(PatchingOptions.RAF_IgnoreAlerts, _currentPolicy.Options)
        IgnoreScriptsOption = CheckBit(PatchingOptions.RAF_IgnoreOtherScripts, _currentPolicy.Options)
        ScriptFailOption = CheckBit(PatchingOptions.RAF_ScriptFailsToRunAllowReboot, _currentPolicy.Options)
        SetMaintenanceOption = CheckBit(PatchingOptions.RAF_SetMaintenance, _currentPolicy.Options)

        ' Returns Nothing when the template was deleted, which SavePolicyAction then reports for
        ' suppress-reboot policies.
        SelectedAlert = Alerts.SingleOrDefault(Function(t) t.Item1 = _currentPolicy.RebootAlert)
        SelectedTicketCategory = FindTicketCategoryIndex(_currentPolicy.RebootTicketCategory)
        SelectedReportCategory = FindReportCategoryIndex(_currentPolicy.RebootReportCategory)
        ServerMessage = _currentPolicy.ServerAlertMessage
        PromptInterval = _currentPolicy.PromptInterval.ToString()
        RebootDeadline = _currentPolicy.RebootDeadline.ToString()

        WakeToRebootOption = CheckBit(PatchingOptions.RAF_WS_WakeIfSleeping, _currentPolicy.WorkstationSuppressedOptions)
        NoUserRebootOption = CheckBit(PatchingOptions.RAF_WS_NoUser, _currentPolicy.WorkstationSuppressedOptions)
        DoNotRebootPresentationOption = CheckBit(PatchingOptions.RAF_WS_IfNoPresentation, _currentPolicy.WorkstationSuppressedOptions)
        RebootMessage = _currentPolicy.RebootMessage
        DeadlineMessage = _currentPolicy.DeadlineMessage

        ' With _loading set, ToggleMaintenanceScriptsAction builds ScriptsCollection without any
        ' dialog. SelectedAfterScript is then picked from that collection by GUID, and an empty
        ' AfterScript matches "None".
        SelectedBeforeScript = FindScriptIndex(_currentPolicy.BeforeScript)
        ToggleMaintenanceScriptsAction(Nothing)
        SelectedAfterScript = ScriptsCollection.SingleOrDefault(Function(s) s.Item3 = _currentPolicy.AfterScript)
        BuildAppliedTo()

        ' Clears the change flag and Cancel after all the assignments, whatever they raised.
        ChangeEnabled = False
        _loading = False
    End Sub

    ''' <summary>
    ''' Copies the in-memory new policy into the properties the same way ShowPolicy does. It marks
    ''' the policy unsaved instead of unchanged, and it does not query groups because an unsaved
    ''' policy has none.
    ''' </summary>
    Public Sub ShowNewPolicy()
        _loading = True

        If changes And Not saveThreadActive Then
            _showOverlayAction.Invoke()
            If DialogService.ShowDialog("Save pending changes?",
                                        "Save Changes",
                                        IDialogService.DialogButtons.YesNo, Nothing) = IDialogService.DialogResult.Yes Then
                SavePolicyAction(Nothing, True)
            End If
            _hideOverlayAction.Invoke()
        End If

        _optionsMask = _currentPolicy.Options
        _workstationMask = _currentPolicy.WorkstationSuppressedOptions

        Name = _currentPolicy.Name
        SelectedRebootMode = RebootModes.FirstOrDefault(Function(t) t.Item1 = _currentPolicy.RebootMode)
        DeadlinePromptDuration = _currentPolicy.DeadlinePromptDuration.ToString()

        Select Case _currentPolicy.RebootAction
            Case RebootActions.SuppressReboot
                SuppressRebootAction = True
            Case RebootActions.AfterPatch
                AfterPatchAction = True
            Case RebootActions.Scheduled
                ScheduledAction = True
            Case RebootActions.DoNotReboot
                DisableRebootWindowAction = True
        End Select

        SelectedExtension = _currentPolicy.ExtendReboot

        Select Case _currentPolicy.CustomAction
            Case CustomActions.Dates
                DatesAction = True
            Case CustomActions.Days
                DaysAction = True
        End Select
        CalendarVM.SelectedDays = _currentPolicy.Dates
        CalendarVM.OrigLastDay = CInt(_currentPolicy.LastDay)
        CalendarVM.LastDay = (If(CalendarVM.OrigLastDay <> 0, True, False))
        DaySelectionVM.Occurences = _currentPolicy.Occurrence
        DaySelectionVM.Days = _currentPolicy.CustomDays
        MonthSelectorVM.SelectedMonths = _currentPolicy.MonthlyOccurrence
        SelectedDay = _currentPolicy.Day
        SelectedTime = _currentPolicy.StartTime
        SelectedDuration = _currentPolicy.Duration
        IgnoreTime = _currentPolicy.IgnoreTime.ToString()

        RebootPriorOption = CheckBit(PatchingOptions.RAF_RebootPrior, _currentPolicy.Options)
        IgnoreAlertsOption = CheckBit(PatchingOptions.RAF_IgnoreAlerts, _currentPolicy.Options)
        IgnoreScriptsOption = CheckBit(PatchingOptions.RAF_IgnoreOtherScripts, _currentPolicy.Options)
        ScriptFailOption = CheckBit(PatchingOptions.RAF_ScriptFailsToRunAllowReboot, _currentPolicy.Options)
        SetMaintenanceOption = CheckBit(PatchingOptions.RAF_SetMaintenance, _currentPolicy.Options)

        SelectedAlert = Alerts.SingleOrDefault(Function(t) t.Item1 = _currentPolicy.RebootAlert)
        SelectedTicketCategory = FindTicketCategoryIndex(_currentPolicy.RebootTicketCategory)
        SelectedReportCategory = FindReportCategoryIndex(_currentPolicy.RebootReportCategory)
        ServerMessage = _currentPolicy.ServerAlertMessage
        PromptInterval = _currentPolicy.PromptInterval.ToString()
        RebootDeadline = _currentPolicy.RebootDeadline.ToString()

        WakeToRebootOption = CheckBit(PatchingOptions.RAF_WS_WakeIfSleeping, _currentPolicy.WorkstationSuppressedOptions)
        NoUserRebootOption = CheckBit(PatchingOptions.RAF_WS_NoUser, _currentPolicy.WorkstationSuppressedOptions)
        DoNotRebootPresentationOption = CheckBit(PatchingOptions.RAF_WS_IfNoPresentation, _currentPolicy.WorkstationSuppressedOptions)
        RebootMessage = _currentPolicy.RebootMessage
        DeadlineMessage = _currentPolicy.DeadlineMessage

        SelectedBeforeScript = FindScriptIndex(_currentPolicy.BeforeScript)
        ToggleMaintenanceScriptsAction(Nothing)
        SelectedAfterScript = ScriptsCollection.SingleOrDefault(Function(s) s.Item3 = _currentPolicy.AfterScript)
        AppliedTo = NO_GROUPS

        PolicyOptionsVisibility = Visibility.Visible

        ' A new policy starts as changed, so leaving it triggers the save prompt. With ID -1,
        ' ChangeEnabled leaves Cancel disabled.
        ChangeEnabled = True
        _loading = False
    End Sub


#Region "Functions"

    ''' <summary>
    ''' Returns a new unit of work on each call, so each query reads current data and each save
    ''' commits on its own unit.
    ''' </summary>
    Private Function GetUnitOfWork() As IUnitOfWork
        Return _unitOfWorkFactory.CreateUnitOfWork()
    End Function

    ''' <summary>
    ''' Keeps the index, not the ID. When a rename moves a policy in name order, SavePolicyWork and
    ''' DuplicatePolicyAction re-find their policy by ID afterwards.
    ''' </summary>
    Public Sub RefreshPolicyList()
        Dim pl = SelectedPolicy

        Dim rps As IEnumerable(Of Tuple(Of Integer, String))
        rps = (From p In GetUnitOfWork().RebootPolicies.GetAll()
               Select New With {.ID = p.ID, .Name = p.Name}).ToList.OrderBy(Function(a) a.Name) _
                .Select(Function(a) Tuple.Create(a.ID, a.Name))
        _rebootPoliciesID = rps.Select(Function(x) x.Item1).ToList()

        Dim sortedPolicies = rps.OrderBy(Function(p) p.Item2).ToList()

        RebootPolicyNameList = New ObservableCollection(Of PolicyListItem)(sortedPolicies.Select(Function(i) New PolicyListItem(i.Item1, i.Item2)))

        SelectedPolicy = pl
    End Sub

    ''' <summary>
    ''' A member with a Description attribute of "Daily" yields (member, "Daily"); a member without
    ''' one yields its own name.
    ''' </summary>
    Public Function GetListOfEnumDisplayTextAndValues(Of T)() As List(Of Tuple(Of T, String))
        Dim displayTextAndValues As New List(Of Tuple(Of T, String))

        For Each val As T In [Enum].GetValues(GetType(T))
            Dim attr As DescriptionAttribute =
                DirectCast([Attribute].GetCustomAttribute(val.GetType().GetMember(val.ToString())(0),
                                                          GetType(DescriptionAttribute)),
                                                          DescriptionAttribute)

            If attr IsNot Nothing Then
                displayTextAndValues.Add(New Tuple(Of T, String)(val, attr.Description))
            Else
                displayTextAndValues.Add(New Tuple(Of T, String)(val, val.ToString()))
            End If

        Next

        Return displayTextAndValues
    End Function

    ''' <summary>
    ''' Returns the ScriptNames index of the script with this GUID, or 0 ("None"). Only 36-character
    ''' strings, the hyphenated GUID text form, are looked up; an unknown GUID leaves curScript
    ''' Nothing, the access throws and the catch returns 0.
    ''' </summary>
    Private Function FindScriptIndex(guid As String) As Integer
        Dim ind As Integer
        If _scriptPermission Then
            If guid.Length = 36 Then
                Try
                    Dim curScript As EvvaLin.Data.Models.LT_Script = GetUnitOfWork().CurrentScripts.GetAll().FirstOrDefault(Function(i) i.ScriptGuid = guid)
                    ind = ScriptNames.FindIndex(Function(c As String) c = curScript.ScriptName)
                Catch
                    ind = 0
                End Try
            Else
                ind = 0
            End If
        Else
            ind = 0
        End If
        Return ind
    End Function

    Private Function FindTicketCategoryIndex(Id As Integer) As Integer
        Dim ind As Integer
        Try
            ' An unknown ID makes FirstOrDefault return Nothing, so ToString throws and the catch
            ' selects index 0, the first category. FindReportCategoryIndex below works the same
            ' way.
            Dim curCategory As String = GetUnitOfWork().InfoCategories.GetAll().
                Where(Function(i) i.Id = Id).
                Select(Function(x) x.CategoryName).FirstOrDefault().ToString()
            ind = TicketCategoryNames.FindIndex(Function(c As String) c = curCategory)
        Catch
            ind = 0
        End Try
        Return ind
    End Function

    Private Function FindReportCategoryIndex(Id As Integer) As Integer
        Dim ind As Integer
        Try
            Dim curCategory As String = GetUnitOfWork().ReportCategories.GetAll().
                Where(Function(i) i.ID = Id).
                Select(Function(x) x.Name).FirstOrDefault().ToString()
            ind = ReportCategoryNames.FindIndex(Function(c As String) c = curCategory)
        Catch
            ind = 0
        End Try
        Return ind
    End Function

    Private Const NO_GROUPS As String = "This policy isn't applied to any patching groups"
    ''' <summary>
    ''' Lists the patch groups using the current policy, or NO_GROUPS when there are none, no
    ''' policies exist or the query fails.
    ''' </summary>
    Public Sub BuildAppliedTo()
        AppliedTo = NO_GROUPS
        If _rebootPoliciesID.Count > 0 Then
            Try
                Dim groups As List(Of String) = (From c In GetUnitOfWork().PatchGroupPolicies.GetAll()
                                                 Where c.RebootPolicy = _currentPolicy.ID
                                                 Order By c.GroupName
                                                 Select New With {.GroupName = c.GroupName}).ToList _
                                                    .Select(Function(c) c.GroupName).ToList()

                ' NO_GROUPS is the starting value, and the first group replaces it: groups {"A",
                ' "B"} give "A", a line break, then "B".
                Dim tempList As String = AppliedTo
                For Each item In groups
                    If tempList = NO_GROUPS Then
                        tempList = item
                    Else
                        tempList &= System.Environment.NewLine & item
                    End If
                Next
                AppliedTo = tempList
            Catch
                AppliedTo = NO_GROUPS
            End Try
        End If
    End Sub

    ''' <summary>
    ''' This returns 0 for null, blank, non-digit or too large text, and also sets input to "0".
    ''' </summary>
    Public Function ValidateInteger(ByRef input As String) As Integer
        ' Examples: "42" returns 42; " 42" fails the pattern and returns 0; "3000000000" is all
        ' digits but overflows TryParse and returns 0. When the argument is a property, VB writes
        ' it back through the setter, so the box then shows "0".
        Dim parsed As Integer
        If Not String.IsNullOrWhiteSpace(input) AndAlso Regex.IsMatch(input, "^[0-9]*$") AndAlso Integer.TryParse(input, parsed) Then
            Return parsed
        Else
            input = "0"
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Checks scheduled policies only. Day 0 means no frequency was chosen, day 8 checks the custom
    ''' dates or days held by the child view models, and any other day counts as complete. Example:
    ''' dates mode with no date picked and LastDay False shows the error; ticking LastDay clears it
    ''' if a month is selected. With day 8 and neither dates nor days active, the visibility stays
    ''' as it was.
    ''' </summary>
    Public Sub ValidateSchedule()
        If ScheduledAction Then
            If SelectedDay = 0 Then
                ScheduleErrorVisibility = Visibility.Visible
                ScheduleError = "The frequency for Days, Start Time and Duration must be selected in order to complete the schedule."
            ElseIf SelectedDay = 8 Then
                If _datesAction Then
                    If (_calendarVM.SelectedDays = 0 AndAlso Not _calendarVM.LastDay) OrElse
                    _monthSelectorVM.SelectedMonths = 0 Then
                        ScheduleErrorVisibility = Visibility.Visible
                        ScheduleError = "At least one date and monthly occurrence, or Last Day of Month must be selected in order to complete the schedule."
                    Else
                        ScheduleErrorVisibility = Visibility.Hidden
                    End If

                ElseIf _daysAction Then
                    If _daySelectionVM.Occurences = 0 OrElse
                    _daySelectionVM.Days = 0 OrElse
                    _monthSelectorVM.SelectedMonths = 0 Then
                        ScheduleErrorVisibility = Visibility.Visible
                        ScheduleError = "At least one occurrence and day must be selected in order to complete the schedule."
                    Else
                        ScheduleErrorVisibility = Visibility.Hidden
                    End If
                End If
            Else
                ScheduleErrorVisibility = Visibility.Hidden
            End If
        Else
            ScheduleErrorVisibility = Visibility.Hidden
        End If

    End Sub

    ''' <summary>
    ''' Marks a save in progress, adds or updates the policy and audits it. It then refreshes the
    ''' list, reselects the policy by ID and reloads it from the database, so the form shows what
    ''' was stored.
    ''' </summary>
    Public Sub SavePolicyWork(savePolicy As RebootPolicy)
        _showLoadAction.Invoke()
        saveThreadActive = True
        Dim unitOfWork As IUnitOfWork = GetUnitOfWork()
        If savePolicy.ID = -1 Then
            ' ID -1 marks an unsaved policy in this class and is replaced by 0 before Add; the
            ' audit entry uses the ID the object carries after the commit.
            savePolicy.ID = 0
            unitOfWork.RebootPolicies.Add(savePolicy)
            unitOfWork.CommitChanges(False)
            g_Audit.AuditAction("New Reboot Policy was added", AuditAction.ActionType.Added, savePolicy.ID, objdbfrm, "", "", "")
        Else
            unitOfWork.RebootPolicies.Update(savePolicy)
            unitOfWork.CommitChanges(False)
            g_Audit.AuditAction("Reboot Policy " & savePolicy.Name & " was edited", AuditAction.ActionType.Edited, savePolicy.ID, objdbfrm, "", "", "")
        End If
        RefreshPolicyList()

        ' The list was re-sorted by name, so the saved policy is found by ID rather than by its
        ' old position.
        SelectedPolicy = _rebootPoliciesID.FindIndex(Function(c As Integer) c = savePolicy.ID)
        ShowPolicy()
        ChangeEnabled = False
        saveThreadActive = False
        _hideLoadAction.Invoke()
    End Sub

#End Region

    ''' <summary>
    ''' The child view models call this when their selections change: it marks the policy changed
    ''' and reruns ValidateSchedule, whose result gates saving.
    ''' </summary>
    Public Sub SetChanges()
        ChangeEnabled = True
        ValidateSchedule()
    End Sub

    ''' <summary>
    ''' Asks whether to save pending changes, then drops any placeholder that remains, selects index
    ''' 0 and clears the change flag.
    ''' </summary>
    Public Overrides Sub SaveChanges()
        _showOverlayAction.Invoke()
        If DialogService.ShowDialog("Save pending changes?",
                                        "Save Changes",
                                        IDialogService.DialogButtons.YesNo, Nothing) = IDialogService.DialogResult.Yes Then
            SavePolicyAction(Nothing)
        End If
        If RebootPolicyNameList.Last.ID = -1 Then
            ChangeEnabled = False
            SelectedPolicy = 0
            RebootPolicyNameList.RemoveAt(RebootPolicyNameList.Count - 1)
        End If
        _hideOverlayAction.Invoke()
        ChangeEnabled = False
    End Sub

    ''' <summary>
    ''' Reloads the lookup lists and policies, shows the first policy when there is one and clears
    ''' the changes flag at the end.
    ''' </summary>
    Public Sub Refresh()
        _loading = True
        ChangeEnabled = False
        AfterInitialCreationSetup(True)
        If _rebootPoliciesID.Count > 0 Then
            SelectedPolicy = 0
            ShowPolicy()
        End If
        changes = False
    End Sub

End Class
End Namespace
