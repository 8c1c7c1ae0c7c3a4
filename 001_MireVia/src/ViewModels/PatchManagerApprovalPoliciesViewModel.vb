' Backs a page for editing patch approval policies: it lists the saved policies, loads one into
' bindable properties, tracks edits, and writes adds, updates, copies and deletions through units
' of work from the injected factory. ShowPolicy and ShowNewPolicy copy a policy into integer masks
' and then into the checkbox properties while _loading is set, so the setters neither change masks
' nor flag edits. Later user clicks update the masks through ToggleOption. SavePolicyAction writes
' masks, titles and category check lists back via SavePolicyWork, which rebuilds the list and
' reselects by ID. SelectedPolicy is one index shared by _approvalPoliciesIDs and
' ApprovalPolicyNameList.
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Models
Imports System.Collections.ObjectModel
Imports MireVia.PatchManagerModels
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor
Imports System.Windows
Imports IxbeDor.Services
Imports EvvaLinCommon

Namespace ViewModels

    Public Class PatchManagerApprovalPoliciesViewModel
        Inherits PageViewModelBase

#Region "Private Fields"
        ''' <summary>
        ''' Set while code, not the user, assigns bound properties, and the setters then skip both
        ''' ChangeEnabled and ToggleOption. It starts True so the assignments made during first
        ''' setup don't count as edits. AfterInitialCreationSetup clears it.
        ''' </summary>
        Private _loading As Boolean = True
        Private _unitOfWorkFactory As IUnitOfWorkFactory
        ''' <summary>
        ''' Policy ID, converted with CInt, that is selected on first setup and on Refresh. When it
        ''' is Nothing, the first list entry is shown.
        ''' </summary>
        Private _initialSelectedPolicy As Object
        ''' <summary>
        ''' IDs of saved policies only, in the same name order as ApprovalPolicyNameList, so
        ''' SelectedPolicy indexes both. The name list can hold one extra trailing entry with ID -1
        ''' for an unsaved template, and that index has no ID in this list.
        ''' </summary>
        Private _approvalPoliciesIDs As List(Of Integer)
        ''' <summary>
        ''' Policy being edited. An ID of -1 marks an unsaved template from AddPolicyAction, and
        ''' SavePolicyAction uses it to choose between adding and updating.
        ''' </summary>
        Private _currentPolicy As New ApprovalPolicy
        ''' <summary>
        ''' Criteria masks: the index each option setter passes to ToggleOption is the index
        ''' ShowPolicy reads with CheckBit for that option. These are 0 category, 1 severity, 2
        ''' title and, for approval only, 3 CVSS.
        ''' </summary>
        Private _approvalCriteriaMask As Integer
        ''' <summary>
        ''' Category masks are copied from the loaded policy and written back on save. No setter in
        ''' this class changes them, because the category choices travel through the check lists
        ''' instead.
        ''' </summary>
        Private _approvalCategoryMask As Integer
        ''' <summary>
        ''' Severity masks use indexes 0 to 4 for Unspecified, Low, Moderate, Important and
        ''' Critical, the same in ToggleOption and CheckBit.
        ''' </summary>
        Private _approvalSeverityMask As Integer
        Private _ignoreCriteriaMask As Integer
        Private _ignoreCategoryMask As Integer
        Private _ignoreSeverityMask As Integer
        Private _denyCriteriaMask As Integer
        Private _denyCategoryMask As Integer
        Private _denySeverityMask As Integer
        Private _backAction As Action
        ''' <summary>
        ''' Callbacks from the host page. The overlay pair wraps every modal dialog here, and the
        ''' load pair brackets saves and the end of initial setup.
        ''' </summary>
        Private _showOverlayAction As Action
        Private _hideOverlayAction As Action
        Private _hideLoadAction As Action
        Private _showLoadAction As Action
        ''' <summary>
        ''' True until AfterInitialCreationSetup has run once, so later calls do nothing unless
        ''' refresh is passed.
        ''' </summary>
        Private _initialSetupNeeded As Boolean
        ''' <summary>
        ''' Set while SavePolicyAction is saving. While it is set, the Save pending changes prompts
        ''' in ShowPolicy, ShowNewPolicy and AddPolicyAction are skipped, so a save can't prompt for
        ''' itself. SavePolicyWork clears it on both of its return paths.
        ''' </summary>
        Private saveThreadActive As Boolean
        Private Const NO_GROUPS As String = "This policy isn't applied to any patching groups" 'AppliedTo is compared with this text to tell whether the policy has any groups


#End Region

#Region "Properties"
        'The following need to be built from the DB
        Private _approvalPolicyNameList As ObservableCollection(Of PolicyListItem)
        ''' <summary>
        ''' Replaced as a whole by AfterInitialCreationSetup and RefreshPolicyList. Outside loading,
        ''' replacing it sets ChangeEnabled, which is why SavePolicyWork clears ChangeEnabled only
        ''' after refreshing.
        ''' </summary>
        Public Property ApprovalPolicyNameList As ObservableCollection(Of PolicyListItem)
            Get
                Return _approvalPolicyNameList
            End Get
            Set(value As ObservableCollection(Of PolicyListItem))
                If Not _loading Then ChangeEnabled = True
                SetProperty(_approvalPolicyNameList, value, NameOf(ApprovalPolicyNameList))
            End Set
        End Property

        'The following need to be built from the DB
        Private _selectedPolicy As Integer
        ''' <summary>
        ''' Zero-based index into ApprovalPolicyNameList and _approvalPoliciesIDs, not a policy ID.
        ''' A value of -1 means no selection, as IndexOf returns when an ID isn't found.
        ''' </summary>
        Public Property SelectedPolicy As Integer
            Get
                Return _selectedPolicy
            End Get
            Set(value As Integer)
                SetProperty(_selectedPolicy, value, NameOf(SelectedPolicy))
            End Set
        End Property

        Private _name As String
        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                ' Keeps the asterisk prefix in step with RequiresApproval, so the name on the form
                ' matches the display names in the list. For example, with RequiresApproval True,
                ' Servers becomes *Servers; with it False, *Servers becomes Servers. TrimStart
                ' removes every leading asterisk, and Nothing passes through unchanged.
                If Not value Is Nothing Then
                    If RequiresApproval And Not value.StartsWith("*") Then
                        value = "*" & value
                    ElseIf Not RequiresApproval And value.StartsWith("*") Then
                        value = value.TrimStart("*")
                    End If
                End If
                If Not _loading Then ChangeEnabled = True
                SetProperty(_name, value, NameOf(Name))
            End Set
        End Property

        Private _shouldFocusPolicyName As Boolean
        Public Property ShouldFocusPolicyName As Boolean
            Get
                Return _shouldFocusPolicyName
            End Get
            Set(value As Boolean)
                SetProperty(_shouldFocusPolicyName, value, NameOf(ShouldFocusPolicyName))
            End Set
        End Property

        Private _appliedTo As String
        ''' <summary>
        ''' Line-break-joined names of the patching groups that use the current policy, or
        ''' NO_GROUPS. RemovePolicyAction and SavePolicyAction read it to decide whether the policy
        ''' is in use.
        ''' </summary>
        Public Property AppliedTo As String
            Get
                Return _appliedTo
            End Get
            Set(value As String)
                SetProperty(_appliedTo, value, NameOf(AppliedTo))
            End Set
        End Property

        'The following need to be set to the list of delay times
        Private _pilotDelayTime As Integer
        Public Property PilotDelayTime As Integer
            Get
                Return _pilotDelayTime
            End Get
            Set(value As Integer)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_pilotDelayTime, value, NameOf(PilotDelayTime))
            End Set
        End Property
        Private _productionDelayTime As Integer
        Public Property ProductionDelayTime As Integer
            Get
                Return _productionDelayTime
            End Get
            Set(value As Integer)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_productionDelayTime, value, NameOf(ProductionDelayTime))
            End Set
        End Property

        Public ReadOnly Property DelayTimeTitles As List(Of String)
            Get
                Return DelayTimeOptions
            End Get
        End Property

        Private _CVSSThreshold As Integer
        Public Property CVSSThreshold As Integer
            Get
                Return _CVSSThreshold
            End Get
            Set(value As Integer)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_CVSSThreshold, value, NameOf(CVSSThreshold))
            End Set
        End Property

        'The following need to be set to the list of CVSS thresholds
        Public ReadOnly Property CVSSThresholdTitles As List(Of String)
            Get
                Return CVSSThresholdOptions
            End Get
        End Property


        Private _requiresApproval As Boolean
        Public Property RequiresApproval As Boolean
            Get
                Return _requiresApproval
            End Get
            Set(value As Boolean)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_requiresApproval, value, NameOf(RequiresApproval))

                ' Runs after the new value is stored, so the Name setter, which reads
                ' RequiresApproval, agrees with the change and leaves the added prefix alone.
                ' Contains matches an asterisk anywhere, while TrimStart strips only leading ones.
                ' Example: Name Servers with value True gives *Servers.
                If Not Name Is Nothing Then
                    If value AndAlso Not Name.Contains("*") Then
                        Name = "*" & Name
                    ElseIf Not value AndAlso Name.Contains("*") Then
                        Name = Name.TrimStart("*")
                    End If
                End If

                ' StageOptionsVisibility is computed from RequiresApproval, so its change has to
                ' be raised by hand here.
                NotifyPropertyChanged(NameOf(StageOptionsVisibility))
            End Set
        End Property

        Private _enableDelay As Boolean
        Public Property EnableDelay As Boolean
            Get
                Return _enableDelay
            End Get
            Set(value As Boolean)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_enableDelay, value, NameOf(EnableDelay))
            End Set
        End Property

#Region "Approve, Ignore, Deny"
        Private _approvalCategoryOption As Boolean
        Public Property ApprovalCategoryOption As Boolean
            Get
                Return _approvalCategoryOption
            End Get
            Set(value As Boolean)
                ' ToggleOption receives only this option's index and the old mask, not value. The
                ' mask therefore follows this property only while each user change arrives here
                ' exactly once. During loading the mask has just been copied from the policy and
                ' must stay untouched.
                If Not _loading Then _approvalCriteriaMask = ToggleOption(0, _approvalCriteriaMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_approvalCategoryOption, value, NameOf(ApprovalCategoryOption))
            End Set
        End Property

        Private _approvalSeverityOption As Boolean
        Public Property ApprovalSeverityOption As Boolean
            Get
                Return _approvalSeverityOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _approvalCriteriaMask = ToggleOption(1, _approvalCriteriaMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_approvalSeverityOption, value, NameOf(ApprovalSeverityOption))
            End Set
        End Property
        Private _approvalTitleOption As Boolean
        Public Property ApprovalTitleOption As Boolean
            Get
                Return _approvalTitleOption
            End Get
            Set(value As Boolean)
                ' Besides the criteria entry, the title option enables or disables the matching
                ' title editor through ApprovalTitleEnabled, during loading too.
                If Not _loading Then _approvalCriteriaMask = ToggleOption(2, _approvalCriteriaMask)
                If Not _loading Then ChangeEnabled = True
                ApprovalTitleEnabled = value
                SetProperty(_approvalTitleOption, value, NameOf(ApprovalTitleOption))
            End Set
        End Property
        Private _approvalCVSSOption As Boolean
        Public Property ApprovalCVSSOption As Boolean
            Get
                Return _approvalCVSSOption
            End Get
            Set(value As Boolean)
                ' Index 3 exists only for approval criteria, because ignore and deny have no CVSS
                ' option.
                If Not _loading Then _approvalCriteriaMask = ToggleOption(3, _approvalCriteriaMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_approvalCVSSOption, value, NameOf(ApprovalCVSSOption))
            End Set
        End Property
        Private _approvalUnspecifiedOption As Boolean
        Public Property ApprovalUnspecifiedOption As Boolean
            Get
                Return _approvalUnspecifiedOption
            End Get
            Set(value As Boolean)
                ' Severity options write a separate mask from the criteria options, with indexes 0
                ' to 4 from Unspecified up to Critical.
                If Not _loading Then _approvalSeverityMask = ToggleOption(0, _approvalSeverityMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_approvalUnspecifiedOption, value, NameOf(ApprovalUnspecifiedOption))
            End Set
        End Property
        Private _approvalLowOption As Boolean
        Public Property ApprovalLowOption As Boolean
            Get
                Return _approvalLowOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _approvalSeverityMask = ToggleOption(1, _approvalSeverityMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_approvalLowOption, value, NameOf(ApprovalLowOption))
            End Set
        End Property
        Private _approvalModerateOption As Boolean
        Public Property ApprovalModerateOption As Boolean
            Get
                Return _approvalModerateOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _approvalSeverityMask = ToggleOption(2, _approvalSeverityMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_approvalModerateOption, value, NameOf(ApprovalModerateOption))
            End Set
        End Property
        Private _approvalImportantOption As Boolean
        Public Property ApprovalImportantOption As Boolean
            Get
                Return _approvalImportantOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _approvalSeverityMask = ToggleOption(3, _approvalSeverityMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_approvalImportantOption, value, NameOf(ApprovalImportantOption))
            End Set
        End Property
        Private _approvalCriticalOption As Boolean
        Public Property ApprovalCriticalOption As Boolean
            Get
                Return _approvalCriticalOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _approvalSeverityMask = ToggleOption(4, _approvalSeverityMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_approvalCriticalOption, value, NameOf(ApprovalCriticalOption))
            End Set
        End Property
        Private _ignoreCategoryOption As Boolean
        Public Property IgnoreCategoryOption As Boolean
            Get
                Return _ignoreCategoryOption
            End Get
            Set(value As Boolean)
                ' Ignore options mirror the approval ones on the ignore masks, with the same
                ' indexes but no CVSS entry.
                If Not _loading Then _ignoreCriteriaMask = ToggleOption(0, _ignoreCriteriaMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_ignoreCategoryOption, value, NameOf(IgnoreCategoryOption))
            End Set
        End Property
        Private _ignoreSeverityOption As Boolean
        Public Property IgnoreSeverityOption As Boolean
            Get
                Return _ignoreSeverityOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _ignoreCriteriaMask = ToggleOption(1, _ignoreCriteriaMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_ignoreSeverityOption, value, NameOf(IgnoreSeverityOption))
            End Set
        End Property
        Private _ignoreTitleOption As Boolean
        Public Property IgnoreTitleOption As Boolean
            Get
                Return _ignoreTitleOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _ignoreCriteriaMask = ToggleOption(2, _ignoreCriteriaMask)
                If Not _loading Then ChangeEnabled = True
                ' Drives the ignore title editor's enabled state, as ApprovalTitleOption does for
                ' approval.
                IgnoreTitleEnabled = value
                SetProperty(_ignoreTitleOption, value, NameOf(IgnoreTitleOption))
            End Set
        End Property
        Private _ignoreUnspecifiedOption As Boolean
        Public Property IgnoreUnspecifiedOption As Boolean
            Get
                Return _ignoreUnspecifiedOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _ignoreSeverityMask = ToggleOption(0, _ignoreSeverityMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_ignoreUnspecifiedOption, value, NameOf(IgnoreUnspecifiedOption))
            End Set
        End Property
        Private _ignoreLowOption As Boolean
        Public Property IgnoreLowOption As Boolean
            Get
                Return _ignoreLowOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _ignoreSeverityMask = ToggleOption(1, _ignoreSeverityMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_ignoreLowOption, value, NameOf(IgnoreLowOption))
            End Set
        End Property
        Private _ignoreModerateOption As Boolean
        Public Property IgnoreModerateOption As Boolean
            Get
                Return _ignoreModerateOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _ignoreSeverityMask = ToggleOption(2, _ignoreSeverityMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_ignoreModerateOption, value, NameOf(IgnoreModerateOption))
            End Set
        End Property
        Private _ignoreImportantOption As Boolean
        Public Property IgnoreImportantOption As Boolean
            Get
                Return _ignoreImportantOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _ignoreSeverityMask = ToggleOption(3, _ignoreSeverityMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_ignoreImportantOption, value, NameOf(IgnoreImportantOption))
            End Set
        End Property
        Private _ignoreCriticalOption As Boolean
        Public Property IgnoreCriticalOption As Boolean
            Get
                Return _ignoreCriticalOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _ignoreSeverityMask = ToggleOption(4, _ignoreSeverityMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_ignoreCriticalOption, value, NameOf(IgnoreCriticalOption))
            End Set
        End Property
        Private _denyCategoryOption As Boolean
        Public Property DenyCategoryOption As Boolean
            Get
                Return _denyCategoryOption
            End Get
            Set(value As Boolean)
                ' Deny options follow the same index scheme on the deny masks.
                If Not _loading Then _denyCriteriaMask = ToggleOption(0, _denyCriteriaMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_denyCategoryOption, value, NameOf(DenyCategoryOption))
            End Set
        End Property
        Private _denySeverityOption As Boolean
        Public Property DenySeverityOption As Boolean
            Get
                Return _denySeverityOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _denyCriteriaMask = ToggleOption(1, _denyCriteriaMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_denySeverityOption, value, NameOf(DenySeverityOption))
            End Set
        End Property
        Private _denyTitleOption As Boolean
        Public Property DenyTitleOption As Boolean
            Get
                Return _denyTitleOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _denyCriteriaMask = ToggleOption(2, _denyCriteriaMask)
                If Not _loading Then ChangeEnabled = True
                ' Drives the deny title editor's enabled state.
                DenyTitleEnabled = value
                SetProperty(_denyTitleOption, value, NameOf(DenyTitleOption))
            End Set
        End Property
        Private _denyUnspecifiedOption As Boolean
        Public Property DenyUnspecifiedOption As Boolean
            Get
                Return _denyUnspecifiedOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _denySeverityMask = ToggleOption(0, _denySeverityMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_denyUnspecifiedOption, value, NameOf(DenyUnspecifiedOption))
            End Set
        End Property
        Private _denyLowOption As Boolean
        Public Property DenyLowOption As Boolean
            Get
                Return _denyLowOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _denySeverityMask = ToggleOption(1, _denySeverityMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_denyLowOption, value, NameOf(DenyLowOption))
            End Set
        End Property
        Private _denyModerateOption As Boolean
        Public Property DenyModerateOption As Boolean
            Get
                Return _denyModerateOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _denySeverityMask = ToggleOption(2, _denySeverityMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_denyModerateOption, value, NameOf(DenyModerateOption))
            End Set
        End Property
        Private _denyImportantOption As Boolean
        Public Property DenyImportantOption As Boolean
            Get
                Return _denyImportantOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _denySeverityMask = ToggleOption(3, _denySeverityMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_denyImportantOption, value, NameOf(DenyImportantOption))
            End Set
        End Property
        Private _denyCriticalOption As Boolean
        Public Property DenyCriticalOption As Boolean
            Get
                Return _denyCriticalOption
            End Get
            Set(value As Boolean)
                If Not _loading Then _denySeverityMask = ToggleOption(4, _denySeverityMask)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_denyCriticalOption, value, NameOf(DenyCriticalOption))
            End Set
        End Property
        Private _approveCheckList As CheckListViewModel
        ''' <summary>
        ''' Rebuilt for each shown policy with option type 0. Ignore uses 1 and deny uses 2, the
        ''' same Type values SavePolicyWork filters by when updating.
        ''' </summary>
        Public Property ApproveCheckList As CheckListViewModel
            Get
                Return _approveCheckList
            End Get
            Set(value As CheckListViewModel)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_approveCheckList, value, NameOf(ApproveCheckList))
            End Set
        End Property

        Private _ignoreCheckList As CheckListViewModel
        Public Property IgnoreCheckList As CheckListViewModel
            Get
                Return _ignoreCheckList
            End Get
            Set(value As CheckListViewModel)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_ignoreCheckList, value, NameOf(IgnoreCheckList))
            End Set
        End Property

        Private _denyCheckList As CheckListViewModel
        Public Property DenyCheckList As CheckListViewModel
            Get
                Return _denyCheckList
            End Get
            Set(value As CheckListViewModel)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_denyCheckList, value, NameOf(DenyCheckList))
            End Set
        End Property

        ''' <summary>
        ''' The callback lets the title editor mark the page as changed. It sets ChangeEnabled
        ''' without checking _loading, and ShowPolicy clears ChangeEnabled at its end, after the
        ''' titles are loaded.
        ''' </summary>
        Private _approvalTitle As New ApprovalTitleEditViewModel(Sub()
                                                                     ChangeEnabled = True
                                                                 End Sub)
        Public Property ApprovalTitle As ApprovalTitleEditViewModel
            Get
                Return _approvalTitle
            End Get
            Set(value As ApprovalTitleEditViewModel)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_approvalTitle, value, NameOf(ApprovalTitle))
            End Set
        End Property

        Private _approvalTitleEnabled As Boolean
        ''' <summary>
        ''' Enable state for the approval title editor, driven by ApprovalTitleOption rather than
        ''' set by the view.
        ''' </summary>
        Public Property ApprovalTitleEnabled As Boolean
            Get
                Return _approvalTitleEnabled
            End Get
            Set(value As Boolean)
                SetProperty(_approvalTitleEnabled, value, NameOf(ApprovalTitleEnabled))
            End Set
        End Property

        Private _ignoreTitle As New ApprovalTitleEditViewModel(Sub()
                                                                   ChangeEnabled = True
                                                               End Sub)
        Public Property IgnoreTitle As ApprovalTitleEditViewModel
            Get
                Return _ignoreTitle
            End Get
            Set(value As ApprovalTitleEditViewModel)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_ignoreTitle, value, NameOf(IgnoreTitle))
            End Set
        End Property

        Private _ignoreTitleEnabled As Boolean
        Public Property IgnoreTitleEnabled As Boolean
            Get
                Return _ignoreTitleEnabled
            End Get
            Set(value As Boolean)
                SetProperty(_ignoreTitleEnabled, value, NameOf(IgnoreTitleEnabled))
            End Set
        End Property

        Private _denyTitle As New ApprovalTitleEditViewModel(Sub()
                                                                 ChangeEnabled = True
                                                             End Sub)
        Public Property DenyTitle As ApprovalTitleEditViewModel
            Get
                Return _denyTitle
            End Get
            Set(value As ApprovalTitleEditViewModel)
                If Not _loading Then ChangeEnabled = True
                SetProperty(_denyTitle, value, NameOf(DenyTitle))
            End Set
        End Property

        Private _denyTitleEnabled As Boolean
        Public Property DenyTitleEnabled As Boolean
            Get
                Return _denyTitleEnabled
            End Get
            Set(value As Boolean)
                SetProperty(_denyTitleEnabled, value, NameOf(DenyTitleEnabled))
            End Set
        End Property

        Private _policyOptionsVisibility As Visibility = Visibility.Collapsed
        ''' <summary>
        ''' Collapsed until a policy is shown. ShowPolicy collapses it again when there is no saved
        ''' policy to display.
        ''' </summary>
        Public Property PolicyOptionsVisibility As Visibility
            Get
                Return _policyOptionsVisibility
            End Get
            Set(value As Visibility)
                SetProperty(_policyOptionsVisibility, value, NameOf(PolicyOptionsVisibility))
            End Set
        End Property

        Public ReadOnly Property StageOptionsVisibility As Visibility
            Get
                If RequiresApproval Then
                    Return Visibility.Visible
                Else
                    Return Visibility.Collapsed
                End If
            End Get
        End Property

        Private _configEnabled As Boolean
        ''' <summary>
        ''' Set from the ConfigurePatchingGroups permission during setup.
        ''' </summary>
        Public Property ConfigEnabled As Boolean
            Get
                Return _configEnabled
            End Get
            Set(value As Boolean)
                SetProperty(_configEnabled, value, NameOf(ConfigEnabled))
            End Set
        End Property

        Private _changeEnabled As Boolean
        Public Property ChangeEnabled As Boolean
            Get
                Return _changeEnabled
            End Get
            Set(value As Boolean)
                ' Also copies the value into changes, the flag the Save pending changes prompts
                ' read. Clearing ChangeEnabled is therefore how callers suppress those prompts.
                changes = value
                If value Then
                    ' Cancel reloads the policy from the database, so it is offered only for a
                    ' saved policy with edits. An unsaved template with ID -1 keeps Cancel off, as
                    ' does having no changes.
                    If _currentPolicy.ID = -1 Then
                        CancelEnabled = False
                    Else
                        CancelEnabled = True
                    End If
                Else
                    CancelEnabled = False
                End If

                SetProperty(_changeEnabled, value, NameOf(ChangeEnabled))
            End Set
        End Property

        Private _cancelEnabled As Boolean = False
        Public Property CancelEnabled As Boolean
            Get
                Return _cancelEnabled
            End Get
            Set(value As Boolean)
                SetProperty(_cancelEnabled, value, NameOf(CancelEnabled))
            End Set
        End Property
#End Region

        Private _DialogService As IDialogService = New DialogService
        ''' <summary>
        ''' Defaults to a new DialogService. Assigning another IDialogService changes how every
        ''' prompt on this page is shown.
        ''' </summary>
        Public Property DialogService() As IDialogService
            Get
                Return _DialogService
            End Get
            Set(ByVal value As IDialogService)
                _DialogService = value
            End Set
        End Property

#End Region

#Region "Relay Commands"
        ''' <summary>
        ''' Each command wraps one of the private actions, and the actions ignore the command
        ''' parameter.
        ''' </summary>
        Private _loadPolicy As New RelayCommand(AddressOf LoadPolicyAction)
        Public ReadOnly Property LoadPolicyCommand As ICommand
            Get
                Return _loadPolicy
            End Get
        End Property

        Private _savePolicy As New RelayCommand(AddressOf SavePolicyAction)
        Public ReadOnly Property SavePolicyCommand As ICommand
            Get
                Return _savePolicy
            End Get
        End Property

        Private _cancel As New RelayCommand(AddressOf CancelAction)
        Public ReadOnly Property CancelCommand As ICommand
            Get
                Return _cancel
            End Get
        End Property

        Private _setChanges As New RelayCommand(AddressOf SetChangesAction)
        Public ReadOnly Property SetChangesCommand As ICommand
            Get
                Return _setChanges
            End Get
        End Property

        Private _addPolicy As New RelayCommand(AddressOf AddPolicyAction)
        Public ReadOnly Property AddPolicyCommand As ICommand
            Get
                Return _addPolicy
            End Get
        End Property

        Private _duplicatePolicy As New RelayCommand(AddressOf DuplicatePolicyAction)
        Public ReadOnly Property DuplicatePolicyCommand As ICommand
            Get
                Return _duplicatePolicy
            End Get
        End Property

        Private _removePolicy As New RelayCommand(AddressOf RemovePolicyAction)
        Public ReadOnly Property RemovePolicyCommand As ICommand
            Get
                Return _removePolicy
            End Get
        End Property
#End Region

#Region "Constructor"
        ''' <summary>
        ''' Only stores its arguments. No data is read until AfterInitialCreationSetup is called,
        ''' which also invokes the hide-load callback.
        ''' </summary>
        Public Sub New(ByRef UnitOfWorkFactory As IUnitOfWorkFactory, backAction As Action, showOverlayAction As Action, hideOverlayAction As Action, showLoad As Action, hideLoad As Action, Optional initialSelectedPolicy As Object = Nothing)
            MyBase.New()

            _unitOfWorkFactory = UnitOfWorkFactory
            _backAction = backAction
            _showOverlayAction = showOverlayAction
            _hideOverlayAction = hideOverlayAction
            _showLoadAction = showLoad
            _hideLoadAction = hideLoad
            _initialSelectedPolicy = initialSelectedPolicy

            _initialSetupNeeded = True
        End Sub
#End Region

#Region "Public Subs"
        ''' <summary>
        ''' Loads the policy list and shows the initial policy once, or again when refresh is True.
        ''' Display names get an asterisk for policies that require approval, and both lists are
        ''' sorted by that display name.
        ''' </summary>
        Public Sub AfterInitialCreationSetup(Optional refresh As Boolean = False)
            If _initialSetupNeeded OrElse refresh Then


                ' Get all policies
                Dim policies As IEnumerable(Of Tuple(Of Integer, String, Boolean)) = (From ap In GetUnitOfWork.ApprovalPolicies.GetAll
                                                                                     Select New With {.PolicyID = ap.ID, .Name = If(ap.RequiresApproval, "*" & ap.Name, ap.Name), .RequiresApproval = ap.RequiresApproval}).ToList.OrderBy(Function(a) a.Name).Select(Function(a) New Tuple(Of Integer, String, Boolean)(a.PolicyID, a.Name, a.RequiresApproval))

                ' The ID list comes from the same sorted sequence as the name list below. Ordering
                ' again by the same key keeps that order, so index n in both refers to the same
                ' policy.
                _approvalPoliciesIDs = policies.Select(Function(t) t.Item1).ToList()

                ApprovalPolicyNameList = New ObservableCollection(Of PolicyListItem)(policies.OrderBy(Function(t) t.Item2).ToList.Select(Function(i) New PolicyListItem(i.Item1, i.Item2)))

                ' Check if any policy requires approval
                RequiresApproval = policies.FirstOrDefault(Function(c) c.Item3) IsNot Nothing

                ' RequiresApproval above is set to whether any policy requires approval, and the
                ' list replacement may have raised ChangeEnabled. Forcing _loading and clearing
                ' ChangeEnabled here resets the change flags, so ShowPolicy won't ask to save.
                _loading = True
                ChangeEnabled = False

                If _approvalPoliciesIDs.Count > 0 Then
                    'Make sure the rest of the vars are set properly before sending to the show sub
                    If _initialSelectedPolicy IsNot Nothing Then
                        ' IndexOf gives -1 when the initial ID isn't in the list. ShowPolicy then
                        ' shows a blank form with the options collapsed.
                        SelectedPolicy = Me._approvalPoliciesIDs.IndexOf(CInt(_initialSelectedPolicy))
                    Else
                        SelectedPolicy = 0
                    End If
                    ShowPolicy()
                End If

                ConfigEnabled = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.ConfigurePatchingGroups)

                _loading = False
                _initialSetupNeeded = False

                ' Invoked only when setup actually ran, so a skipped call leaves the host's
                ' loading indicator as it was.
                _hideLoadAction.Invoke()
            End If
        End Sub

        ''' <summary>
        ''' Shows whatever SelectedPolicy points at. ShowPolicy clears _loading itself, and it is
        ''' cleared again here.
        ''' </summary>
        Private Sub LoadPolicyAction(prop As Object) 'Used for refresh and show policy.
            'Loads the selected item from the policies list.

            _loading = True

            ShowPolicy()

            _loading = False
        End Sub

        ''' <summary>
        ''' Validates the edited name, copies the form into _currentPolicy, and hands it to
        ''' SavePolicyWork as an add when the ID is -1 or as an update otherwise. After a successful
        ''' save of a policy applied to groups, it renames the policy in the group mapping table and
        ''' offers to run automatic approvals.
        ''' </summary>
        Private Sub SavePolicyAction(prop As Object)
            ShouldFocusPolicyName = False

            ' check if the selected policy name already exists
            Dim itemExists = (From p In ApprovalPolicyNameList
                              Where p.Name = Name).FirstOrDefault

            ' Names are compared as displayed, including any asterisk prefix, against the display
            ' names in the list. A match with the policy's own ID is allowed, so an unchanged name
            ' can be saved again. A match with another ID stops the save and refocuses the name
            ' box.
            If itemExists IsNot Nothing AndAlso itemExists.ID <> _currentPolicy.ID Then
                _showOverlayAction.Invoke()
                DialogService.ShowDialog("A policy already exists with this name.", "Policy Save Error")
                _hideOverlayAction.Invoke()
                ShouldFocusPolicyName = True
                Return
            End If

            ' With an empty list nothing is selected or templated, so no save takes place.
            If ApprovalPolicyNameList.Count = 0 Then
                'Do nothing, the current code works from the current list
            ElseIf String.IsNullOrWhiteSpace(Name) Then
                _showOverlayAction.Invoke()
                DialogService.ShowDialog("Name cannot be blank.", "Policy Save Error")
                _hideOverlayAction.Invoke()
                ShouldFocusPolicyName = True
            Else
                If _currentPolicy.ID = -1 Then
                    With _currentPolicy
                        ' Setting the ID to 0 sends the record to SavePolicyWork as a new row, and
                        ' SavePolicyWork reads the ID back after its commit as the new policy's
                        ' ID. If the save is refused, the ID returns to -1 so the form still
                        ' treats the template as unsaved.
                        .ID = 0
                        ' Check if we are modifying or adding a policy

                        _showLoadAction.Invoke()
                        saveThreadActive = True

                        ' The asterisk is only a display marker. The stored name has leading
                        ' asterisks removed, and RequiresApproval, set below, carries the flag.
                        .Name = Name.TrimStart("*")
                        .StageDelay = EnableDelay
                        .PilotDelayTime = PilotDelayTime
                        .ProductionDelayTime = ProductionDelayTime
                        .ApprovalCriteria = _approvalCriteriaMask
                        .ApprovalCategory = _approvalCategoryMask
                        .ApprovalSeverity = _approvalSeverityMask
                        ' Titles are saved in the form the title editors expose through DBTitles.
                        .ApprovalTitle = ApprovalTitle.DBTitles
                        .ApprovalCVSS = CVSSThreshold
                        .IgnoreCriteria = _ignoreCriteriaMask
                        .IgnoreCategory = _ignoreCategoryMask
                        .IgnoreSeverity = _ignoreSeverityMask
                        .IgnoreTitle = IgnoreTitle.DBTitles
                        .DenyCriteria = _denyCriteriaMask
                        .DenyCategory = _denyCategoryMask
                        .DenySeverity = _denySeverityMask
                        .DenyTitle = DenyTitle.DBTitles
                        .RequiresApproval = RequiresApproval

                        ' SavePolicyWork returns False when the user declines to take the
                        ' requires-approval flag from another policy. The load indicator is then
                        ' hidden and nothing else runs.
                        If (Not SavePolicyWork(_currentPolicy, ApproveCheckList.GetSelectedCategories, IgnoreCheckList.GetSelectedCategories, DenyCheckList.GetSelectedCategories, SaveWorkActionType.Add)) Then
                            .ID = -1
                            _hideLoadAction.Invoke()
                            Exit Sub
                        End If
                    End With
                Else
                    ' For an existing policy, the same fields are copied onto the loaded entity
                    ' and sent as an update. On a refused update the ID is left as it was.
                    With _currentPolicy
                        ' Check if we are modifying or adding a policy

                        _showLoadAction.Invoke()
                        saveThreadActive = True

                        .Name = Name.TrimStart("*")
                        .StageDelay = EnableDelay
                        .PilotDelayTime = PilotDelayTime
                        .ProductionDelayTime = ProductionDelayTime
                        .ApprovalCriteria = _approvalCriteriaMask
                        .ApprovalCategory = _approvalCategoryMask
                        .ApprovalSeverity = _approvalSeverityMask
                        .ApprovalTitle = ApprovalTitle.DBTitles
                        .ApprovalCVSS = CVSSThreshold
                        .IgnoreCriteria = _ignoreCriteriaMask
                        .IgnoreCategory = _ignoreCategoryMask
                        .IgnoreSeverity = _ignoreSeverityMask
                        .IgnoreTitle = IgnoreTitle.DBTitles
                        .DenyCriteria = _denyCriteriaMask
                        .DenyCategory = _denyCategoryMask
                        .DenySeverity = _denySeverityMask
                        .DenyTitle = DenyTitle.DBTitles
                        .RequiresApproval = RequiresApproval

                        If (Not SavePolicyWork(_currentPolicy, ApproveCheckList.GetSelectedCategories, IgnoreCheckList.GetSelectedCategories, DenyCheckList.GetSelectedCategories, SaveWorkActionType.Update)) Then
                            _hideLoadAction.Invoke()
                            Exit Sub
                        End If
                    End With
                End If

                _hideLoadAction.Invoke()

                ' Ask the user if they want to apply the policy now
                If AppliedTo <> NO_GROUPS Then
                    ' AppliedTo still holds the value from the last BuildAppliedTo, and a template
                    ' set it to NO_GROUPS, so a newly added policy skips this block. The update
                    ' copies the current policy name into every group mapping row joined on this
                    ' policy's ID.
                    objdbCMD.Execute(String.Format("UPDATE patchgroupapprovalpolicies a INNER JOIN approvalpolicies b ON a.approvalPolicyID = b.ID SET a.PolicyName = b.Name WHERE a.approvalPolicyID = {0};", _currentPolicy.ID), False)

                    _showOverlayAction.Invoke()
                    If DialogService.ShowDialog("Changes will only apply to patches that have not already been set.  If needed, please manually update previously set patches from the approvals screen." + Environment.NewLine + Environment.NewLine + "Apply policy now?", "Apply Policy", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
                        ' Queues a command row for the database agent. INSERT IGNORE turns an
                        ' insert that would duplicate a unique key into a no-op rather than an
                        ' error.
                        objdbCMD.Execute("INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (22, 1);", False)
                        g_Audit.AuditAction("Approval Policy " & _currentPolicy.Name & " was manually applied", 175, _currentPolicy.ID, objdbfrm, "", "", "")
                        DialogService.ShowDialog("Issued command to Database Agent. Please wait 60 seconds for the command to execute.", "Run Automatic Approvals", IDialogService.DialogButtons.OK)
                    End If
                    _hideOverlayAction.Invoke()
                End If

            End If
        End Sub

        ''' <summary>
        ''' ChangeEnabled is cleared first, which also clears changes, so the reload below doesn't
        ''' ask to save the edits being discarded. The policy is then read back from the database.
        ''' </summary>
        Private Sub CancelAction(prop As Object)
            ChangeEnabled = False
            LoadPolicyAction(Nothing)
        End Sub

        ''' <summary>
        ''' Lets the view flag an edit for controls that don't go through a setter here. The call is
        ''' ignored while loading.
        ''' </summary>
        Private Sub SetChangesAction(prop As Object)
            If Not _loading Then ChangeEnabled = True
        End Sub

        Private Sub AddPolicyAction(prop As Object) 'Clears the form when the add new policy button is clicked.

            ' _loading stays set for the whole method so the template assignments don't count as
            ' user edits. ShowNewPolicy ends by setting ChangeEnabled itself.
            _loading = True

            ' Offers to save pending edits first, unless a save is already running. Clearing
            ' ChangeEnabled afterwards also clears changes, so ShowNewPolicy below doesn't ask a
            ' second time.
            If changes And Not saveThreadActive Then
                Me._showOverlayAction.Invoke()
                If DialogService.ShowDialog("Save pending changes?", "Save Changes", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
                    SavePolicyAction(Nothing)
                End If
                ChangeEnabled = False
                ' A successful save rebuilds the list from the database, so a trailing -1 entry
                ' here is an earlier template that is still unsaved. It is dropped so that only
                ' one template exists. Last assumes the list isn't empty.
                If ApprovalPolicyNameList.Last.ID = -1 Then
                    'The current name needs to be validated to be correct, causing a save to happen.
                    'So remove the new item (dummy) before saving
                    ApprovalPolicyNameList.RemoveAt(ApprovalPolicyNameList.Count - 1)
                End If
                Me._hideOverlayAction.Invoke()
            End If

            ' Reset first so that the later True is a change rather than a repeat of the current
            ' value.
            ShouldFocusPolicyName = False

            'The following will make the current policy a template.  It should have a -1 ID to create a new policy when saved.
            Dim existingNames As List(Of String) = (From n In ApprovalPolicyNameList Select n.Name).ToList
            ' Picks the lowest number n from 1 for which New Approval Policy n isn't taken, with
            ' or without the asterisk prefix. Example: with New Approval Policy 1 and *New
            ' Approval Policy 2 in the list, n is 3.
            Dim count As Integer = 1
            Do While existingNames.Contains("New Approval Policy " & count.ToString) OrElse existingNames.Contains("*New Approval Policy " & count.ToString)
                count += 1
            Loop
            _currentPolicy = New ApprovalPolicy
            _currentPolicy.Name = "New Approval Policy " & count.ToString
            ' New templates start with pilot and production delay values of 2 and with ID -1.
            _currentPolicy.PilotDelayTime = 2
            _currentPolicy.ProductionDelayTime = 2
            _currentPolicy.ID = -1
            Dim newPolicy As New PolicyListItem(-1, _currentPolicy.Name)
            ApprovalPolicyNameList.Add(newPolicy)
            ' The template is appended to the name list but not to the ID list, so its index
            ' equals the number of saved IDs. Example: with four saved policies the template sits
            ' at index 4, which ShowPolicy recognises by its -1 ID.
            SelectedPolicy = _approvalPoliciesIDs.Count 'This lets us know that the current policy isn't in the list yet

            ShowNewPolicy()
            ShouldFocusPolicyName = True
            ' The template has nothing in the database to revert to, so Cancel stays off.
            CancelEnabled = False

            _loading = False
        End Sub

        Private Sub DuplicatePolicyAction(prop As Object) 'Copies current policy to new unapplied policy.
            ' Needs at least one saved policy to copy from.
            If _approvalPoliciesIDs.Count <= 0 Then Exit Sub 'Cant duplicate.

            ' While an unsaved template has pending changes, duplicating is refused with a
            ' message, before _loading is touched.
            If changes And ApprovalPolicyNameList.Last.ID = -1 Then
                _showOverlayAction.Invoke()
                DialogService.ShowDialog("Save new policy before duplication", "Attention", IDialogService.DialogButtons.OK)
                _hideOverlayAction.Invoke()
                Exit Sub
            End If

            _loading = True
            Dim w As IUnitOfWork = GetUnitOfWork()
            ' Captured before _currentPolicy is renamed and added as the copy, because the
            ' source's category options are read by this ID afterwards.
            Dim sourcePolicyId As Integer = _currentPolicy.ID 'This is the source policy ID
            Dim newPolicyName As String = ""
            ' Names over 250 characters are cut to 250 before "-Copy" is appended, so the copy
            ' fits the 255-character column.
            If _currentPolicy.Name.Length > 250 Then
                ' Example: a 260-character name keeps its first 250 characters, giving 255
                ' characters with the suffix.
                newPolicyName = _currentPolicy.Name.Substring(0, 250) & "-Copy"
            Else
                newPolicyName = _currentPolicy.Name & "-Copy"
            End If
            ' The copy never requires approval, as set below, so any leading asterisk is removed
            ' before the name check and the save.
            If _currentPolicy.RequiresApproval = True Then
                newPolicyName = newPolicyName.TrimStart("*")
            End If

            ' Compared with display names. A copy name already in the list stops the action and
            ' clears _loading, which was set above.
            For Each p As PolicyListItem In _approvalPolicyNameList
                If p.Name = newPolicyName Then
                    _showOverlayAction.Invoke()
                    DialogService.ShowDialog("A policy with this duplicated name already exists.", "Attention", IDialogService.DialogButtons.OK)
                    _hideOverlayAction.Invoke()
                    _loading = False
                    Exit Sub
                End If
            Next

            ' The loaded entity itself becomes the copy: it is renamed, staging and
            ' requires-approval are turned off, and it is added through a fresh unit of work. From
            ' here on _currentPolicy is the copy, and its ID after the commit is used for the
            ' category options and the selection.
            _currentPolicy.Name = newPolicyName
            _currentPolicy.StageDelay = False
            _currentPolicy.RequiresApproval = False
            w.ApprovalPolicies.Add(_currentPolicy)
            w.CommitChanges(False)
            DuplicateCategoryOptions((From z In GetUnitOfWork().ApprovalPoliciesCategoryOptions.GetAll Where z.ApprovalPolicyID = sourcePolicyId).ToList, _currentPolicy.ID)

            ' Rebuilds both lists, then selects the copy by ID, since its index depends on where
            ' its name sorts.
            RefreshPolicyList()

            SelectedPolicy = _approvalPoliciesIDs.FindIndex(Function(c) c = _currentPolicy.ID)
            _loading = False
        End Sub


        ''' <summary>
        ''' Deletes the current policy after confirmation. It first removes the policy's patch
        ''' approval settings and lowers the related hotfix counters, then deletes the policy row.
        ''' An unsaved template is only dropped from the list. Exceptions from any step are passed
        ''' to LogExceptionAndShowMessage.
        ''' </summary>
        Private Sub RemovePolicyAction(prop As Object)
            Try
                'Make sure we are allowed to remove this policy
                If AppliedTo IsNot Nothing AndAlso AppliedTo <> NO_GROUPS Then
                    ' A policy applied to groups can't be removed. AppliedTo being Nothing, as
                    ' before any BuildAppliedTo, doesn't block removal.
                    _showOverlayAction.Invoke()
                    DialogService.ShowDialog("Cannot remove policy because it is applied to a patching group.", "Attention", IDialogService.DialogButtons.OK)
                    _hideOverlayAction.Invoke()
                    Exit Sub
                End If

                'Make sure there's a policy to remove
                If _approvalPoliciesIDs.Count = 0 Then
                    Exit Sub
                End If

                _showOverlayAction.Invoke()

                'Ask if the user's sure, and run the whole process only if they say yes
                If DialogService.ShowDialog("Are you sure you want to remove the policy? This may take a while to complete.", "Policy Remove Confirmation", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
                    _loading = True

                    'If the current policy was new and unsaved then just remove it.
                    If ApprovalPolicyNameList.Last.ID = -1 Then
                        ' A trailing -1 entry is an unsaved template with nothing in the database,
                        ' so the entry is removed and index 0 is selected.
                        ChangeEnabled = False
                        ApprovalPolicyNameList.RemoveAt(ApprovalPolicyNameList.Count - 1)
                        SelectedPolicy = 0
                    Else

                        'Continue with the actual remove code after here.
                        'Get rid of all of the patchapprovalsettings first, and update the hotfixdata
                        Dim w As IUnitOfWork = GetUnitOfWork()
                        Dim counter As Integer = 0
                        ' For each approval setting of the policy, every hotfix record with the
                        ' same product key and OS has its ApprovalPolicyCount lowered by one
                        ' before the setting is deleted.
                        For Each pas As PatchApprovalSetting In (From x In w.PatchApprovalSettings.GetAll Where x.ApprovalPolicyID = _currentPolicy.ID)
                            For Each hd As HotfixData In (From h In w.HotfixData.GetAll Where h.LTProductKey = pas.HotFixID AndAlso h.OS = pas.OS)
                                hd.ApprovalPolicyCount -= 1
                                w.HotfixData.Update(hd)
                            Next
                            w.PatchApprovalSettings.Delete(pas)
                            counter += 1
                            ' Commits in batches. The counter passes 100 on the 101st deletion, so
                            ' 250 settings commit after 101, after 202, and the last 48 in the
                            ' commit below.
                            If counter > 100 Then
                                w.CommitChanges(False)
                                counter = 0
                            End If
                        Next

                        ' Commits any remainder. With no settings, nothing is committed here.
                        If counter > 0 Then w.CommitChanges(False)

                        'Then the policy itself
                        Dim w2 As IUnitOfWork = GetUnitOfWork()
                        ' A second unit of work handles the policy row after the settings are
                        ' committed. If no row is found, reading RequiresApproval below throws and
                        ' the Catch reports it.
                        Dim policyToRemove As ApprovalPolicy = (From c In w2.ApprovalPolicies.GetAll Where c.ID = _currentPolicy.ID).FirstOrDefault
                        ' Removing the requires-approval policy leaves no policy with the flag, so
                        ' the form's RequiresApproval is cleared too. Because _loading is set,
                        ' this doesn't raise ChangeEnabled.
                        If policyToRemove.RequiresApproval Then
                            RequiresApproval = False
                        End If
                        w2.ApprovalPolicies.Delete(policyToRemove)
                        w2.CommitChanges(False)

                        g_Audit.AuditAction("Approval Policy " & _currentPolicy.Name & " was removed", 166, _currentPolicy.ID, objdbfrm, "", "", "")

                        'Then refresh this page (which will make sure they are all gone and we have the proper index for what is now the currently selected
                        'policy (in case we removed the previously selected one
                        RefreshPolicyList()

                        'If we were at the last index before removing, we can't display the next policy, so load
                        'the first one
                        If SelectedPolicy > _approvalPoliciesIDs.Count - 1 Then
                            ' The index kept by RefreshPolicyList is past the end when the last
                            ' entry was removed. Example: with three policies, removing index 2
                            ' leaves two, so 2 > 1 resets to 0. Removing index 0 leaves index 0 on
                            ' what was the second policy.
                            SelectedPolicy = 0
                            LoadPolicyAction(Nothing)
                        Else 'Otherwise show the policy at our SelectedIndex
                            ShowPolicy()
                        End If
                    End If

                    _loading = False

                End If

                _hideOverlayAction.Invoke()
            Catch ex As Exception
                LogExceptionAndShowMessage("Removing policy", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
        End Sub

        ''' <summary>
        ''' Loads the policy at SelectedPolicy into the masks and bound properties, builds the three
        ''' category check lists and the AppliedTo text, and ends with ChangeEnabled and _loading
        ''' cleared. With no valid selection it shows a blank policy with the options collapsed.
        ''' </summary>
        Public Sub ShowPolicy() 'Shows the selected item in the policies list.
            'Make sure we don't show anything if there isn't a policy to display
            If SelectedPolicy > -1 AndAlso ApprovalPolicyNameList.Count > 0 AndAlso ApprovalPolicyNameList(SelectedPolicy).ID = -1 Then
                ' When the selected entry is the unsaved template, the form already shows it and
                ' reloading would replace it, so nothing happens. SelectedPolicy must be below the
                ' list's count here.
                Exit Sub
            End If

            ' Offers to save pending edits unless a save is running. A -1 entry still at the end
            ' afterwards is an unsaved template, and it is dropped because a stored policy is
            ' about to be shown.
            If changes AndAlso Not saveThreadActive Then
                _showOverlayAction.Invoke()
                If DialogService.ShowDialog("Save pending changes?", "Save Changes", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
                    SavePolicyAction(Nothing)
                End If
                If ApprovalPolicyNameList.Last.ID = -1 Then
                    'The current name needs to be validated to be correct, causing a save to happen.
                    'So remove the new item (dummy) before saving
                    ApprovalPolicyNameList.RemoveAt(ApprovalPolicyNameList.Count - 1)
                End If
                _hideOverlayAction.Invoke()
            End If
            Dim allCategories As List(Of ApprovalPolicyCategory)

            ' And evaluates both sides. An empty ID list or a -1 selection gives a blank
            ' ApprovalPolicy, and otherwise SelectedPolicy must be a valid index into the ID list.
            If SelectedPolicy > -1 And _approvalPoliciesIDs.Count > 0 Then
                Dim selectedPolicyId As Integer = _approvalPoliciesIDs(SelectedPolicy)
                _currentPolicy = (From i In GetUnitOfWork().ApprovalPolicies.GetAll Where i.ID = selectedPolicyId).FirstOrDefault
                PolicyOptionsVisibility = Visibility.Visible
            Else 'Since the first policy is a dummy (ID = -1) then there will be no current policy until a new policy is saved.
                _currentPolicy = New ApprovalPolicy
                PolicyOptionsVisibility = Visibility.Collapsed
            End If

            ' Masks are copied before the option properties are set. The setters below then leave
            ' these masks alone, so they stay equal to the stored policy.
            _approvalCriteriaMask = _currentPolicy.ApprovalCriteria
            _approvalCategoryMask = _currentPolicy.ApprovalCategory
            _approvalSeverityMask = _currentPolicy.ApprovalSeverity
            _ignoreCriteriaMask = _currentPolicy.IgnoreCriteria
            _ignoreCategoryMask = _currentPolicy.IgnoreCategory
            _ignoreSeverityMask = _currentPolicy.IgnoreSeverity
            _denyCriteriaMask = _currentPolicy.DenyCriteria
            _denyCategoryMask = _currentPolicy.DenyCategory
            _denySeverityMask = _currentPolicy.DenySeverity


            'Then the bound viewmodel properties need to be set properly from the new policy.

            Name = _currentPolicy.Name

            ' Set after Name is assigned. When ShowPolicy runs from LoadPolicyAction, setup or
            ' removal, it is already set. Without it, each option assignment below would call
            ' ToggleOption and alter the masks just copied.
            _loading = True

            'Approve, Ignore, Deny
            RequiresApproval = _currentPolicy.RequiresApproval
            ' Name was assigned before RequiresApproval, so its prefix first followed the previous
            ' policy's flag. The RequiresApproval assignment above then adds or strips the
            ' asterisk to match this policy.
            EnableDelay = _currentPolicy.StageDelay
            PilotDelayTime = _currentPolicy.PilotDelayTime
            ProductionDelayTime = _currentPolicy.ProductionDelayTime

            ' These bit indexes are the ones the matching setters pass to ToggleOption. Changing
            ' one side needs the same change on the other.
            ApprovalCategoryOption = CheckBit(0, _currentPolicy.ApprovalCriteria)
            ApprovalSeverityOption = CheckBit(1, _currentPolicy.ApprovalCriteria)


            ApprovalUnspecifiedOption = CheckBit(0, _currentPolicy.ApprovalSeverity)
            ApprovalLowOption = CheckBit(1, _currentPolicy.ApprovalSeverity)
            ApprovalModerateOption = CheckBit(2, _currentPolicy.ApprovalSeverity)
            ApprovalImportantOption = CheckBit(3, _currentPolicy.ApprovalSeverity)
            ApprovalCriticalOption = CheckBit(4, _currentPolicy.ApprovalSeverity)

            ApprovalTitleOption = CheckBit(2, _currentPolicy.ApprovalCriteria)
            ' Title text loads into the editor objects directly. Any ChangeEnabled raised through
            ' their callbacks is cleared at the end of this method.
            ApprovalTitle.DBTitles = _currentPolicy.ApprovalTitle

            ApprovalCVSSOption = CheckBit(3, _currentPolicy.ApprovalCriteria)
            CVSSThreshold = _currentPolicy.ApprovalCVSS


            IgnoreCategoryOption = CheckBit(0, _currentPolicy.IgnoreCriteria)
            IgnoreSeverityOption = CheckBit(1, _currentPolicy.IgnoreCriteria)


            IgnoreUnspecifiedOption = CheckBit(0, _currentPolicy.IgnoreSeverity)
            IgnoreLowOption = CheckBit(1, _currentPolicy.IgnoreSeverity)
            IgnoreModerateOption = CheckBit(2, _currentPolicy.IgnoreSeverity)
            IgnoreImportantOption = CheckBit(3, _currentPolicy.IgnoreSeverity)
            IgnoreCriticalOption = CheckBit(4, _currentPolicy.IgnoreSeverity)

            IgnoreTitleOption = CheckBit(2, _currentPolicy.IgnoreCriteria)
            IgnoreTitle.DBTitles = _currentPolicy.IgnoreTitle

            DenyCategoryOption = CheckBit(0, _currentPolicy.DenyCriteria)
            DenySeverityOption = CheckBit(1, _currentPolicy.DenyCriteria)


            DenyUnspecifiedOption = CheckBit(0, _currentPolicy.DenySeverity)
            DenyLowOption = CheckBit(1, _currentPolicy.DenySeverity)
            DenyModerateOption = CheckBit(2, _currentPolicy.DenySeverity)
            DenyImportantOption = CheckBit(3, _currentPolicy.DenySeverity)
            DenyCriticalOption = CheckBit(4, _currentPolicy.DenySeverity)

            DenyTitleOption = CheckBit(2, _currentPolicy.DenyCriteria)
            DenyTitle.DBTitles = _currentPolicy.DenyTitle



            ' All categories are read once and shared by the three lists. Each list gets only this
            ' policy's options of its Type: 0 approve, 1 ignore, 2 deny.
            allCategories = (From i In GetUnitOfWork().ApprovalPolicyCategories.GetAll).ToList


            ApproveCheckList = New CheckListViewModel(allCategories, (From x In GetUnitOfWork().ApprovalPoliciesCategoryOptions.GetAll Where x.ApprovalPolicyID = _currentPolicy.ID And x.Type = 0).ToList, 0, _currentPolicy.ID)
            IgnoreCheckList = New CheckListViewModel(allCategories, (From x In GetUnitOfWork().ApprovalPoliciesCategoryOptions.GetAll Where x.ApprovalPolicyID = _currentPolicy.ID And x.Type = 1).ToList, 1, _currentPolicy.ID)
            DenyCheckList = New CheckListViewModel(allCategories, (From x In GetUnitOfWork().ApprovalPoliciesCategoryOptions.GetAll Where x.ApprovalPolicyID = _currentPolicy.ID And x.Type = 2).ToList, 2, _currentPolicy.ID)

            ' Runs after _currentPolicy is set, because it queries groups by that ID.
            BuildAppliedTo()

            ' Clears the change flags raised by the assignments above, and with them the save
            ' prompt and Cancel.
            ChangeEnabled = False
            _loading = False
        End Sub

        ''' <summary>
        ''' Puts the template that AddPolicyAction prepared in _currentPolicy on the form, with the
        ''' same property order as ShowPolicy but with empty category options, no groups and the
        ''' options panel shown. It leaves _loading set for the caller to clear. It ends with
        ''' ChangeEnabled True, so selecting another policy prompts to save the template.
        ''' </summary>
        Public Sub ShowNewPolicy() 'Shows a blank policy template.
            'Check for changes before running.
            If changes AndAlso Not saveThreadActive Then
                _showOverlayAction.Invoke()
                If DialogService.ShowDialog("Save pending changes?", "Save Changes", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
                    SavePolicyAction(Nothing)
                End If
                _hideOverlayAction.Invoke()
            End If

            'First, the masks need to be cleared so nothing would show checked on the screen.
            'Then the bound viewmodel properties need to be set properly from the new policy.

            _approvalCriteriaMask = _currentPolicy.ApprovalCriteria
            _approvalCategoryMask = _currentPolicy.ApprovalCategory
            _approvalSeverityMask = _currentPolicy.ApprovalSeverity
            _ignoreCriteriaMask = _currentPolicy.IgnoreCriteria
            _ignoreCategoryMask = _currentPolicy.IgnoreCategory
            _ignoreSeverityMask = _currentPolicy.IgnoreSeverity
            _denyCriteriaMask = _currentPolicy.DenyCriteria
            _denyCategoryMask = _currentPolicy.DenyCategory
            _denySeverityMask = _currentPolicy.DenySeverity

            ' The RequiresApproval assignment below then aligns the name's prefix with the
            ' template's own flag, removing any asterisk added under the previous policy's flag.
            Name = _currentPolicy.Name

            _loading = True

            'Approve, Ignore, Deny
            RequiresApproval = _currentPolicy.RequiresApproval
            EnableDelay = _currentPolicy.StageDelay
            PilotDelayTime = _currentPolicy.PilotDelayTime
            ProductionDelayTime = _currentPolicy.ProductionDelayTime

            ApprovalCategoryOption = CheckBit(0, _currentPolicy.ApprovalCriteria)
            ApprovalSeverityOption = CheckBit(1, _currentPolicy.ApprovalCriteria)
            ApprovalUnspecifiedOption = CheckBit(0, _currentPolicy.ApprovalSeverity)
            ApprovalLowOption = CheckBit(1, _currentPolicy.ApprovalSeverity)
            ApprovalModerateOption = CheckBit(2, _currentPolicy.ApprovalSeverity)
            ApprovalImportantOption = CheckBit(3, _currentPolicy.ApprovalSeverity)
            ApprovalCriticalOption = CheckBit(4, _currentPolicy.ApprovalSeverity)

            ApprovalTitleOption = CheckBit(2, _currentPolicy.ApprovalCriteria)
            ApprovalTitle.DBTitles = _currentPolicy.ApprovalTitle

            ApprovalCVSSOption = CheckBit(3, _currentPolicy.ApprovalCriteria)
            CVSSThreshold = _currentPolicy.ApprovalCVSS


            IgnoreCategoryOption = CheckBit(0, _currentPolicy.IgnoreCriteria)
            IgnoreSeverityOption = CheckBit(1, _currentPolicy.IgnoreCriteria)


            IgnoreUnspecifiedOption = CheckBit(0, _currentPolicy.IgnoreSeverity)
            IgnoreLowOption = CheckBit(1, _currentPolicy.IgnoreSeverity)
            IgnoreModerateOption = CheckBit(2, _currentPolicy.IgnoreSeverity)
            IgnoreImportantOption = CheckBit(3, _currentPolicy.IgnoreSeverity)
            IgnoreCriticalOption = CheckBit(4, _currentPolicy.IgnoreSeverity)

            IgnoreTitleOption = CheckBit(2, _currentPolicy.IgnoreCriteria)
            IgnoreTitle.DBTitles = _currentPolicy.IgnoreTitle

            DenyCategoryOption = CheckBit(0, _currentPolicy.DenyCriteria)
            DenySeverityOption = CheckBit(1, _currentPolicy.DenyCriteria)


            DenyUnspecifiedOption = CheckBit(0, _currentPolicy.DenySeverity)
            DenyLowOption = CheckBit(1, _currentPolicy.DenySeverity)
            DenyModerateOption = CheckBit(2, _currentPolicy.DenySeverity)
            DenyImportantOption = CheckBit(3, _currentPolicy.DenySeverity)
            DenyCriticalOption = CheckBit(4, _currentPolicy.DenySeverity)

            DenyTitleOption = CheckBit(2, _currentPolicy.DenyCriteria)
            DenyTitle.DBTitles = _currentPolicy.DenyTitle


            'Now set up the check list view models on the screen with the default categories and no set options for the new policy.

            Dim allCategories As List(Of ApprovalPolicyCategory) = (From i In GetUnitOfWork().ApprovalPolicyCategories.GetAll).ToList

            ' New lists start with no options selected and are built with the template's -1 ID.
            ' SavePolicyWork therefore passes the committed ID when it adds their options.
            ApproveCheckList = New CheckListViewModel(allCategories, New List(Of ApprovalPoliciesCategoryOption), 0, _currentPolicy.ID)
            IgnoreCheckList = New CheckListViewModel(allCategories, New List(Of ApprovalPoliciesCategoryOption), 1, _currentPolicy.ID)
            DenyCheckList = New CheckListViewModel(allCategories, New List(Of ApprovalPoliciesCategoryOption), 2, _currentPolicy.ID)

            ' A template isn't applied to groups yet, so it gets NO_GROUPS without a query. This
            ' also skips the group rename and apply prompt after its first save.
            AppliedTo = NO_GROUPS
            PolicyOptionsVisibility = Visibility.Visible


            ' Set directly, so it counts even with _loading set. With ID -1, the setter leaves
            ' Cancel off.
            ChangeEnabled = True

        End Sub
#End Region

#Region "Private Functions"

        ''' <summary>
        ''' Every call creates a new unit of work from the factory. A change commits only through
        ''' the unit it was made on, which is why the save and delete paths keep a unit in a local
        ''' variable.
        ''' </summary>
        Private Function GetUnitOfWork() As IUnitOfWork

            Return _unitOfWorkFactory.CreateUnitOfWork
        End Function

        ''' <summary>
        ''' Rebuilds both lists from the database, which drops any unsaved -1 entry, then restores
        ''' the previous index rather than the previous policy. If the list shrank or reordered, the
        ''' index can point at another policy or past the end. Callers that know the ID reselect by
        ''' it afterwards.
        ''' </summary>
        Public Sub RefreshPolicyList()
            Dim selectionIndex As Integer = SelectedPolicy

            Dim policies As IEnumerable(Of Tuple(Of Integer, String)) = (From ap In GetUnitOfWork.ApprovalPolicies.GetAll
                                                                        Select New With {.PolicyID = ap.ID, .Name = If(ap.RequiresApproval, "*" & ap.Name, ap.Name)}).ToList.OrderBy(Function(a) a.Name).Select(Function(a) New Tuple(Of Integer, String)(a.PolicyID, a.Name))

            ' Uses the same ordering as the name list below, as in AfterInitialCreationSetup, so
            ' the indexes line up.
            _approvalPoliciesIDs = policies.Select(Function(t) t.Item1).ToList()

            ApprovalPolicyNameList = New ObservableCollection(Of PolicyListItem)(policies.OrderBy(Function(t) t.Item2).ToList.Select(Function(i) New PolicyListItem(i.Item1, i.Item2)))

            SelectedPolicy = selectionIndex
        End Sub

        ''' <summary>
        ''' Sets AppliedTo to the current policy's group names, sorted and joined by line breaks. It
        ''' falls back to NO_GROUPS when there are no groups, no saved policies, or the query fails.
        ''' Example: groups Servers and Desktops give Desktops, a line break, then Servers.
        ''' </summary>
        Public Sub BuildAppliedTo()
            'Here we need a query to return the list of groups this policy is applied to.  Will be used on arrows.
            AppliedTo = NO_GROUPS 'Set it as None first, then try to get the actual values.  Catch will help us if there's an error.

            If _approvalPoliciesIDs.Count > 0 Then

                Try
                    Dim groupList As List(Of String) = (From c In GetUnitOfWork().PatchGroupApprovalPolicies.GetAll Where c.ApprovalPolicyID = _currentPolicy.ID Order By c.GroupName Select New With {.GroupName = c.GroupName}).ToList.Select(Function(c) c.GroupName).ToList
                    If groupList IsNot Nothing AndAlso groupList.Count > 0 Then

                        AppliedTo = String.Join(Environment.NewLine, groupList.ToArray)
                    End If
                Catch
                    AppliedTo = NO_GROUPS
                End Try

            End If
        End Sub

        ''' <summary>
        ''' Brings one policy's stored category options in line with a new selection by CategoryID,
        ''' in a single commit. Passing Nothing as currentOptions adds every new option. Example:
        ''' current categories 3 and 5 with new 5 and 7 delete 3, add 7 and leave 5. Both lists must
        ''' hold one Type, since only CategoryID is compared.
        ''' </summary>
        Public Sub UpdateCategoryOptions(currentOptions As List(Of ApprovalPoliciesCategoryOption), newOptions As List(Of ApprovalPoliciesCategoryOption), Optional ByVal approvalPolicyID As Integer = 0)

            Dim u As IUnitOfWork = GetUnitOfWork()
            ' Need to update our options
            Dim oppID As ApprovalPoliciesCategoryOption

            ' Remove unwanted options
            Dim currentIDs As List(Of Integer)
            If currentOptions IsNot Nothing Then currentIDs = (From x In currentOptions Order By x.CategoryID Select x.CategoryID).ToList

            Dim newIDs As List(Of Integer) = (From x In newOptions Order By x.CategoryID Select x.CategoryID).ToList

            If currentOptions IsNot Nothing Then
                For Each opp In currentOptions
                    ' See if our ID is in the new list of IDs
                    If Not newIDs.Contains(opp.CategoryID) Then
                        ' If not, our ID is not in the new list, remove it.
                        Dim policyOpp = (From z In u.ApprovalPoliciesCategoryOptions.GetAll Where z.CategoryID = opp.CategoryID And z.ApprovalPolicyID = opp.ApprovalPolicyID And z.Type = opp.Type).FirstOrDefault
                        ' Deletes the row matching category, policy and type as read through this
                        ' unit, so the deletion is part of this unit's commit.
                        u.ApprovalPoliciesCategoryOptions.Delete(policyOpp)

                    End If
                Next
            End If

            ' Loop the new options and add any requests to DB that aren't already in the current list of IDs
            For Each opp In newOptions
                If currentIDs Is Nothing OrElse Not currentIDs.Contains(opp.CategoryID) Then
                    oppID = New ApprovalPoliciesCategoryOption
                    ' A positive approvalPolicyID overrides the option's own ID, and the default 0
                    ' keeps it. Adds pass the newly committed ID, and updates pass 0.
                    oppID.ApprovalPolicyID = If(approvalPolicyID > 0, approvalPolicyID, opp.ApprovalPolicyID)
                    oppID.CategoryID = opp.CategoryID
                    oppID.Type = opp.Type

                    u.ApprovalPoliciesCategoryOptions.Add(oppID)
                End If
            Next

            u.CommitChanges(False)
        End Sub

        ''' <summary>
        ''' Copies each option's category and type to the given policy ID and commits once. An empty
        ''' list adds nothing.
        ''' </summary>
        Public Sub DuplicateCategoryOptions(options As List(Of ApprovalPoliciesCategoryOption), newPolicyID As Integer)
            Dim u As IUnitOfWork = GetUnitOfWork()
            Dim oppID As ApprovalPoliciesCategoryOption
            For Each opp In options
                oppID = New ApprovalPoliciesCategoryOption
                oppID.ApprovalPolicyID = newPolicyID
                oppID.CategoryID = opp.CategoryID
                oppID.Type = opp.Type
                u.ApprovalPoliciesCategoryOptions.Add(oppID)
            Next
            u.CommitChanges(False)
        End Sub


        ''' <summary>
        ''' Writes savePolicy as an add or update, first taking the requires-approval flag from
        ''' another policy that holds it, after confirmation. It then stores the three category
        ''' selections, audits, rebuilds the list and reselects the saved policy. Returns False only
        ''' when the user declines to move the flag.
        ''' </summary>
        Public Function SavePolicyWork(savePolicy As ApprovalPolicy, selectedApproveItems As List(Of ApprovalPoliciesCategoryOption), selectedIgnoreItems As List(Of ApprovalPoliciesCategoryOption), selectedDenyItems As List(Of ApprovalPoliciesCategoryOption), actionType As SaveWorkActionType) As Boolean
            ' Captured before the save. For an add it is replaced after the commit, and for an
            ' update it stays the edited policy's ID.
            Dim waitingOnID As Integer = _currentPolicy.ID

            Dim u As IUnitOfWork = GetUnitOfWork()
            Dim w As IUnitOfWork = GetUnitOfWork()
            ' Finds one policy that currently has the flag, if any. It is read through w so that
            ' the flag can be cleared and committed on that same unit.
            Dim policyToDelete As ApprovalPolicy = (From x In w.ApprovalPolicies.GetAll Where x.RequiresApproval = True).FirstOrDefault
            If RequiresApproval Then
                If Not policyToDelete Is Nothing Then
                    ' Re-saving the policy that already has the flag needs no prompt.
                    If savePolicy.ID <> policyToDelete.ID Then
                        _showOverlayAction.Invoke()
                        If DialogService.ShowDialog("Another approval policy already has Requires Approval set. Set this policy to Requires Approval instead?", "Requires Approval Warning", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.No Then
                            _hideOverlayAction.Invoke()
                            ' Declining clears saveThreadActive before returning, because
                            ' SavePolicyAction relies on this method to reset it.
                            saveThreadActive = False
                            Return False
                        Else
                            _hideOverlayAction.Invoke()
                        End If

                        policyToDelete.RequiresApproval = False
                        ' Any leading asterisks are removed from the other policy's stored name
                        ' along with the flag.
                        If policyToDelete.Name.Contains("*") Then policyToDelete.Name = policyToDelete.Name.TrimStart("*")
                        w.ApprovalPolicies.Update(policyToDelete)
                        w.CommitChanges(False)
                    End If
                End If
            End If


            If actionType = SaveWorkActionType.Update Then
                u.ApprovalPolicies.Update(savePolicy)
            Else
                u.ApprovalPolicies.Add(savePolicy)
            End If

            ' After this commit, an added policy's ID is read from savePolicy below.
            u.CommitChanges(False)

            If actionType = SaveWorkActionType.Update Then

                ' Each type's current rows are read fresh and compared with the check list
                ' selection. Passing 0 keeps the policy ID that the selection items carry.
                UpdateCategoryOptions((From x In GetUnitOfWork().ApprovalPoliciesCategoryOptions.GetAll Where x.ApprovalPolicyID = _currentPolicy.ID And x.Type = 0).ToList, selectedApproveItems, 0)
                UpdateCategoryOptions((From x In GetUnitOfWork().ApprovalPoliciesCategoryOptions.GetAll Where x.ApprovalPolicyID = _currentPolicy.ID And x.Type = 1).ToList, selectedIgnoreItems, 0)
                UpdateCategoryOptions((From x In GetUnitOfWork().ApprovalPoliciesCategoryOptions.GetAll Where x.ApprovalPolicyID = _currentPolicy.ID And x.Type = 2).ToList, selectedDenyItems, 0)

            Else
                ' A new policy has no stored options, so Nothing is passed and each selected
                ' option is added under the committed ID.
                UpdateCategoryOptions(Nothing, selectedApproveItems, savePolicy.ID)
                UpdateCategoryOptions(Nothing, selectedIgnoreItems, savePolicy.ID)
                UpdateCategoryOptions(Nothing, selectedDenyItems, savePolicy.ID)
            End If

            If actionType = SaveWorkActionType.Update Then
                g_Audit.AuditAction("Approval Policy " & savePolicy.Name & " was edited", 165, savePolicy.ID, objdbfrm, "", "", "")
            Else
                g_Audit.AuditAction("New Approval Policy was added", 164, savePolicy.ID, objdbfrm, "", "", "")
            End If
            ' Refreshing replaces ApprovalPolicyNameList, which outside loading raises
            ' ChangeEnabled, so ChangeEnabled is cleared after the reselection.
            RefreshPolicyList()
            If actionType = SaveWorkActionType.Add Then waitingOnID = savePolicy.ID
            ' FindIndex gives -1 if the ID isn't in the rebuilt list.
            SelectedPolicy = _approvalPoliciesIDs.FindIndex(Function(c) c = waitingOnID)
            ChangeEnabled = False
            saveThreadActive = False
            Return True
        End Function
#End Region

        ''' <summary>
        ''' Asks once whether to save. Yes runs SavePolicyAction, and No discards by clearing
        ''' ChangeEnabled and with it changes.
        ''' </summary>
        Public Overrides Sub SaveChanges()
            _showOverlayAction.Invoke()
            If DialogService.ShowDialog("Save pending changes?", "Save Changes", IDialogService.DialogButtons.YesNo) = IDialogService.DialogResult.Yes Then
                SavePolicyAction(Nothing)
            Else 'This should only happen if the user elects not to save, so they are leaving without saving.
                ChangeEnabled = False
            End If

            ' A template that was saved has been replaced by its stored entry in the rebuilt list,
            ' so a -1 entry remains only when it wasn't saved. It is removed after the selection
            ' moves to index 0.
            If ApprovalPolicyNameList.Last.ID = -1 Then
                ChangeEnabled = False
                SelectedPolicy = 0
                'The current name needs to be validated to be correct, causing a save to happen.
                'So remove the new item (dummy) before saving)
                ApprovalPolicyNameList.RemoveAt(ApprovalPolicyNameList.Count - 1)
            End If
            _hideOverlayAction.Invoke()
        End Sub

        ''' <summary>
        ''' Maps a policy ID to its list index. An unknown ID gives -1, which ShowPolicy treats as
        ''' no selection.
        ''' </summary>
        Public Sub SelectPolicy(policyId As Integer)
            SelectedPolicy = _approvalPoliciesIDs.IndexOf(policyId)
        End Sub

        ''' <summary>
        ''' Reloads everything from the database and reselects the initial policy, or the first one.
        ''' ChangeEnabled is cleared before reloading so no save prompt appears. changes is cleared
        ''' at the end so nothing raised while reloading counts as an edit.
        ''' </summary>
        Public Sub Refresh()
            _loading = True

            ChangeEnabled = False
            AfterInitialCreationSetup(True)

            If _approvalPoliciesIDs.Count > 0 Then
                'Make sure the rest of the vars are set properly before sending to the show sub
                If _initialSelectedPolicy IsNot Nothing Then
                    SelectedPolicy = Me._approvalPoliciesIDs.IndexOf(CInt(_initialSelectedPolicy))
                Else
                    SelectedPolicy = 0
                End If

                ShowPolicy()
            End If

            changes = False
        End Sub
    End Class

End Namespace
