' Runs the patch-management configuration screen, which switches among six sub-pages: groups,
' Microsoft update, third-party update, reboot, approval and general settings. It keeps the page
' title, help link and tab flags in step with the page that is shown. The owner passes overlay,
' loading, back and unit-of-work collaborators to the constructor, assigns the two history
' actions, then calls AfterInitialCreationSetup, which builds the groups page first. Each Show
' command saves pending edits on the current page, updates history, creates its sub-view-model on
' first use or reselects an existing one, then sets SelectedPage. The groups page opens the policy
' pages through these same handlers, passing a policy id.
Imports IxbeDor
Imports System.Windows
Imports EvvaLin.Data.Access
Imports EvvaLin.Repositories
Imports EvvaLin.Repositories.REST
Imports EvvaLin.Data.Access.Extensions
Imports System.Windows.Input
Imports EvvaLin.Repositories.REST.Detail
Imports System.Threading.Tasks

Namespace ViewModels
''' <summary>
''' Each sub-view-model is created on first navigation and then kept, so returning to a page reuses
''' the existing instance instead of building a new one.
''' </summary>
Public Class PatchManagerConfigurationViewModel
    Inherits IxbeDor.ViewModelBase


    ''' <summary>
    ''' Factory handed to every sub-view-model built here and also used by GetUnitOfWork.
    ''' </summary>
    Dim _unitOfWorkFactory As EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory

    ''' <summary>
    ''' Owner-supplied callbacks: the overlay pair brackets modal dialogs, the load pair drives the
    ''' busy indicator, and back is forwarded to sub-pages. The same delegates are passed to every
    ''' child view-model created here.
    ''' </summary>
    Dim _showOverlayAction, _hideOverlayAction, _showLoadAction, _hideLoadAction, _backAction As Action
    ''' <summary>
    ''' Stays True until AfterInitialCreationSetup completes without an exception, so a failed first
    ''' setup runs again on the next call and a successful one is never repeated.
    ''' </summary>
    Dim _initialSetupNeeded As Boolean

    ''' <summary>
    ''' Assigned by the owner; every navigation handler invokes both with no null check, so both
    ''' must be set before any Show command runs, or the exception lands in that handler's catch and
    ''' the navigation stops.
    ''' </summary>
    Public Property PushBackHistoryAction As Action
    Public Property ClearForwardHistoryAction As Action


    ''' <summary>
    ''' Starts as Groups to match the page that AfterInitialCreationSetup opens first.
    ''' </summary>
    Private _pageTitle As String = "Groups"
    Property PageTitle As String
        Get
            Return _pageTitle
        End Get
        Set
            SetProperty(_pageTitle, Value, "PageTitle")
        End Set
    End Property


    ''' <summary>
    ''' The six Checked flags back the navigation toggles; the SelectedPage setter only ever sets
    ''' the flag of the new page to True and never clears the others.
    ''' </summary>
    Private _groupsChecked As Boolean
    Property GroupsChecked As Boolean
        Get
            Return _groupsChecked
        End Get
        Set
            SetProperty(_groupsChecked, Value, "GroupsChecked")
        End Set
    End Property

    Private _installChecked As Boolean
    Property InstallChecked As Boolean
        Get
            Return _installChecked
        End Get
        Set
            SetProperty(_installChecked, Value, "InstallChecked")
        End Set
    End Property

    Private _softwareChecked As Boolean
    Property SoftwareChecked As Boolean
        Get
            Return _softwareChecked
        End Get
        Set
            SetProperty(_softwareChecked, Value, "SoftwareChecked")
        End Set
    End Property

    Private _rebootChecked As Boolean
    Property RebootChecked As Boolean
        Get
            Return _rebootChecked
        End Get
        Set
            SetProperty(_rebootChecked, Value, "RebootChecked")
        End Set
    End Property

    Private _approvalChecked As Boolean
    Property ApprovalChecked As Boolean
        Get
            Return _approvalChecked
        End Get
        Set
            SetProperty(_approvalChecked, Value, "ApprovalChecked")
        End Set
    End Property

    Private _generalChecked As Boolean
    Property GeneralChecked As Boolean
        Get
            Return _generalChecked
        End Get
        Set
            SetProperty(_generalChecked, Value, "GeneralChecked")
        End Set
    End Property

    ''' <summary>
    ''' Per-page documentation link, replaced in the SelectedPage setter;
    ''' OpenDocumentationLinkCommand accepts such a string as its parameter.
    ''' </summary>
    Private _docLink As String
    Public Property HelpUrl As String
        Get
            Return _docLink
        End Get
        Set(value As String)
            SetProperty(_docLink, value, "HelpUrl")
        End Set
    End Property

    Private _selectedPage As PageViewModelBase
    Property SelectedPage As PageViewModelBase
        Get
            Return _selectedPage
        End Get
        Set(value As PageViewModelBase)
            ' The page is stored before title and link change, so listeners on SelectedPage see
            ' the new page first. Branches match by reference with Is, in order; a value matching
            ' none of the six leaves title, link, visibility and flags as they were.
            SetProperty(_selectedPage, value, "SelectedPage")

            If value Is GroupsViewModel Then
                GroupsChecked = True
                PageTitle = "Groups"
                PageTitleVisibility = Visibility.Visible
                HelpUrl = "https://docs.patchhelp.example/?cid=PM_Config_Groups&psa=1"
            ElseIf value Is InstallPoliciesViewModel Then
                InstallChecked = True
                PageTitleVisibility = Visibility.Visible
                PageTitle = "Microsoft Update Policies"
                HelpUrl = "https://docs.patchhelp.example/?cid=PM_Config_MSUpdatePolicy&psa=1"
            ElseIf value Is SoftwarePoliciesViewModel Then
                SoftwareChecked = True
                PageTitleVisibility = Visibility.Visible
                PageTitle = "Third Party Update Policies"
                HelpUrl = "https://docs.patchhelp.example/?cid=PM_Config_ThirdPartyUpdatePolicy&psa=1"
            ElseIf value Is RebootPoliciesViewModel Then
                RebootChecked = True
                PageTitleVisibility = Visibility.Visible
                PageTitle = "Reboot Policies"
                HelpUrl = "https://docs.patchhelp.example/?cid=PM_Config_RebootPolicy&psa=1"
            ElseIf value Is ApprovalPoliciesViewModel Then
                ApprovalChecked = True
                PageTitleVisibility = Visibility.Visible
                PageTitle = "Approval Policies"
                HelpUrl = "https://docs.patchhelp.example/?cid=PM_Config_ApprovalPolicy&psa=1"
            ElseIf value Is GeneralSettingsViewModel Then
                GeneralChecked = True
                PageTitleVisibility = Visibility.Visible
                PageTitle = "General"
                HelpUrl = "https://docs.patchhelp.example/?cid=PM_Config_General&psa=1"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each sub-view-model property stays Nothing until its page is first opened, and the instance
    ''' is then kept for the life of this object.
    ''' </summary>
    Private _groupsViewModel As PatchManagerGroupsViewModel
    Property GroupsViewModel As PatchManagerGroupsViewModel
        Get
            Return _groupsViewModel
        End Get
        Set
            SetProperty(_groupsViewModel, Value, "GroupsViewModel")
        End Set
    End Property


    Private _installPoliciesViewModel As PatchManagerInstallPoliciesViewModel
    Property InstallPoliciesViewModel As PatchManagerInstallPoliciesViewModel
        Get
            Return _installPoliciesViewModel
        End Get
        Set
            SetProperty(_installPoliciesViewModel, Value, "InstallPoliciesViewModel")
        End Set
    End Property

    Private _softwarePoliciesViewModel As PatchManagerSoftwarePoliciesViewModel
    Property SoftwarePoliciesViewModel As PatchManagerSoftwarePoliciesViewModel
        Get
            Return _softwarePoliciesViewModel
        End Get
        Set
            SetProperty(_softwarePoliciesViewModel, Value, "SoftwarePoliciesViewModel")
        End Set
    End Property

    Private _rebootPoliciesViewModel As PatchManagerRebootPoliciesViewModel
    Property RebootPoliciesViewModel As PatchManagerRebootPoliciesViewModel
        Get
            Return _rebootPoliciesViewModel
        End Get
        Set
            SetProperty(_rebootPoliciesViewModel, Value, "RebootPoliciesViewModel")
        End Set
    End Property

    Private _approvalPoliciesViewModel As PatchManagerApprovalPoliciesViewModel
    Property ApprovalPoliciesViewModel As PatchManagerApprovalPoliciesViewModel
        Get
            Return _approvalPoliciesViewModel
        End Get
        Set
            SetProperty(_approvalPoliciesViewModel, Value, "ApprovalPoliciesViewModel")
        End Set
    End Property

    Private _generalSettingsViewModel As PatchManagerGeneralSettingsViewModel
    Property GeneralSettingsViewModel As PatchManagerGeneralSettingsViewModel
        Get
            Return _generalSettingsViewModel
        End Get
        Set
            SetProperty(_generalSettingsViewModel, Value, "GeneralSettingsViewModel")
        End Set
    End Property


    ''' <summary>
    ''' Collapsed until a known page is selected; every branch of the SelectedPage setter makes it
    ''' Visible.
    ''' </summary>
    Private _pageTitleVisibility As Visibility = Visibility.Collapsed
    Property PageTitleVisibility As Visibility
        Get
            Return _pageTitleVisibility
        End Get
        Set
            SetProperty(_pageTitleVisibility, Value, "PageTitleVisibility")
        End Set
    End Property


    ''' <summary>
    ''' Gate for the third-party page, copied once from the licence flag during
    ''' AfterInitialCreationSetup.
    ''' </summary>
    Private _softwareEnabled As Boolean
    Public Property SoftwareEnabled As Boolean
        Get
            Return _softwareEnabled
        End Get
        Set(value As Boolean)

            SetProperty(_softwareEnabled, value, "SoftwareEnabled")
        End Set
    End Property


    ''' <summary>
    ''' A default instance is created, but the property is settable, so another IDialogService can
    ''' be supplied before any error or licence message is shown.
    ''' </summary>
    Public Property DialogService As Services.IDialogService = New Services.DialogService()

    ''' <summary>
    ''' Only stores the collaborators; no sub-view-model exists until AfterInitialCreationSetup
    ''' runs. The hideObject argument becomes the hide-overlay callback.
    ''' </summary>
    Sub New(showOverlay As Action, hideObject As Action, backAction As Action, showLoad As Action, hideLoad As Action, ByVal unitOfWorkFactory As EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory)
        _unitOfWorkFactory = unitOfWorkFactory
        _showOverlayAction = showOverlay
        _hideOverlayAction = hideObject

        _showLoadAction = showLoad
        _hideLoadAction = hideLoad

        _backAction = backAction

        _initialSetupNeeded = True
    End Sub


    Public Sub AfterInitialCreationSetup()
        Try

            If _initialSetupNeeded Then

                ' The groups page gets the four policy handlers, so a policy link on a group
                ' navigates here with that policy id as the parameter.
                GroupsViewModel = New PatchManagerGroupsViewModel(_unitOfWorkFactory, _backAction, _showLoadAction, _hideLoadAction)
                GroupsViewModel.OpenInstallAction = Sub(policy As Integer) ShowInstallPoliciesAction(policy)
                GroupsViewModel.OpenSoftwareAction = Sub(policy As Integer) ShowSoftwarePoliciesAction(policy)
                GroupsViewModel.OpenRebootAction = Sub(policy As Integer) ShowRebootPoliciesAction(policy)
                GroupsViewModel.OpenApprovalAction = Sub(policy As Integer) ShowApprovalPoliciesAction(policy)
                GroupsViewModel.ShowOverlayAction = _showOverlayAction
                GroupsViewModel.HideOverlayAction = _hideOverlayAction

                ' Unlike later navigation, this runs on the calling thread, so the groups page is
                ' set up before it becomes SelectedPage.
                GroupsViewModel.AfterInitialCreationSetup(False)

                SelectedPage = GroupsViewModel
                GroupsChecked = True
                ' Read only here, so a later licence change does not reach SoftwareEnabled.
                SoftwareEnabled = objConfig.IsLicensedForAppCare

                ' Cleared only after every earlier step succeeds, then the loading indicator is
                ' hidden; on an exception the flag stays True and the catch reports the error.
                _initialSetupNeeded = False
                _hideLoadAction.Invoke()
            End If

        Catch ex As Exception
            LogExceptionAndShowMessage("Initializing configuration page", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    ''' <summary>
    ''' All navigation commands follow one pattern, and their parameter is an optional policy id.
    ''' </summary>
    Private _showGroups As New RelayCommand(AddressOf ShowGroupsAction)
    Public ReadOnly Property ShowGroupsCommand() As ICommand
        Get
            Return _showGroups
        End Get
    End Property
    ''' <summary>
    ''' Returns at once if groups is already shown, so nothing is saved and history is not pushed
    ''' for a repeat click.
    ''' </summary>
    Private Sub ShowGroupsAction(prop As Object)
        Try
            If SelectedPage Is GroupsViewModel Then Return
            ' Pending edits on the page being left are saved before the switch. SelectedPage must
            ' already be set here, which AfterInitialCreationSetup ensures.
            If SelectedPage.HasChanges Then
                SelectedPage.SaveChanges()
            End If
            ' Forward history is cleared before the current state is pushed, so a new navigation
            ' discards any pages that were available going forward.
            _ClearForwardHistoryAction.Invoke()
            _PushBackHistoryAction.Invoke()


            ' Rebuilds the groups page with the same wiring as the initial setup, but its setup
            ' runs on a background task.
            If GroupsViewModel Is Nothing Then
                GroupsViewModel = New PatchManagerGroupsViewModel(_unitOfWorkFactory, _backAction, _showLoadAction, _hideLoadAction)
                GroupsViewModel.OpenInstallAction = Sub(policy As Integer) ShowInstallPoliciesAction(policy)
                GroupsViewModel.OpenSoftwareAction = Sub(policy As Integer) ShowSoftwarePoliciesAction(policy)
                GroupsViewModel.OpenRebootAction = Sub(policy As Integer) ShowRebootPoliciesAction(policy)
                GroupsViewModel.OpenApprovalAction = Sub(policy As Integer) ShowApprovalPoliciesAction(policy)
                GroupsViewModel.ShowOverlayAction = _showOverlayAction
                GroupsViewModel.HideOverlayAction = _hideOverlayAction

                Task.Factory.StartNew(Sub() GroupsViewModel.AfterInitialCreationSetup(False))
            ElseIf Not GroupsViewModel.GroupCollection.Count <= GroupsViewModel.SelectedIndex Then
                GroupsViewModel.SelectedGroup = GroupsViewModel.GroupCollection(GroupsViewModel.SelectedIndex)
            End If

            SelectedPage = GroupsViewModel
            ' Only this handler refreshes the page it shows; for a freshly built groups page, the
            ' refresh task runs alongside the setup task.
            RefreshSelectedPage()
        Catch ex As Exception
            LogExceptionAndShowMessage("Loading configuration groups page", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    Private _showInstallPolicies As New RelayCommand(AddressOf ShowInstallPoliciesAction)
    Public ReadOnly Property ShowInstallPoliciesCommand() As ICommand
        Get
            Return _showInstallPolicies
        End Get
    End Property
    ''' <summary>
    ''' prop is a boxed policy id from the groups page or a command parameter. CInt converts it, so
    ''' a non-numeric value throws and is reported by the catch.
    ''' </summary>
    Private Sub ShowInstallPoliciesAction(prop As Object)
        Try
            If SelectedPage Is InstallPoliciesViewModel Then Return
            If SelectedPage.HasChanges Then
                SelectedPage.SaveChanges()
            End If
            _ClearForwardHistoryAction.Invoke()
            _PushBackHistoryAction.Invoke()

            If InstallPoliciesViewModel Is Nothing Then
                ' The loading indicator is shown only when the page has to be built and loaded.
                _showLoadAction.Invoke()
                InstallPoliciesViewModel = New PatchManagerInstallPoliciesViewModel(_unitOfWorkFactory, _backAction, _showOverlayAction, _hideOverlayAction, _showLoadAction, _hideLoadAction)
                If prop IsNot Nothing Then
                    ' The lambda captures prop, so the background setup receives the clicked id;
                    ' without an id, the overload that takes no policy runs instead.
                    Task.Factory.StartNew(Sub() InstallPoliciesViewModel.AfterInitialCreationSetup(False, CInt(prop)))
                Else
                    Task.Factory.StartNew(Sub() InstallPoliciesViewModel.AfterInitialCreationSetup(False))
                End If
            ElseIf prop IsNot Nothing Then
                ' An existing page is not rebuilt; it switches to the requested policy, or
                ' re-shows its current one when no id is given.
                InstallPoliciesViewModel.SelectedPolicy = CInt(prop)
                InstallPoliciesViewModel.ShowPolicy()
            Else
                InstallPoliciesViewModel.ShowPolicy()
            End If


            ' Assigned right after the background setup starts, so the page appears while its data
            ' may still be loading.
            SelectedPage = InstallPoliciesViewModel
        Catch ex As Exception
            LogExceptionAndShowMessage("Loading windows update policies page", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    Private _showSoftwarePolicies As New RelayCommand(AddressOf ShowSoftwarePoliciesAction)
    Public ReadOnly Property ShowSoftwarePoliciesCommand() As ICommand
        Get
            Return _showSoftwarePolicies
        End Get
    End Property
    Private Sub ShowSoftwarePoliciesAction(prop As Object)

        Try
            ' The lower-case names resolve case-insensitively to the same members used elsewhere;
            ' for example, _clearForwardHistoryAction is the backing field of
            ' ClearForwardHistoryAction.
            If selectedPage Is softwarePoliciesViewModel Then Return
            ' Without the licence, the user gets a dialog inside the overlay, and nothing is saved
            ' or pushed to history.
            If softwareEnabled = False Then
                _showOverlayAction.Invoke()
                DialogService.ShowDialog("You are not licensed for Third Party Updates.", "Attention", IxbeDor.Services.IDialogService.DialogButtons.Ok)
                ' Reassigning the current page reruns the setter's branches, which set the current
                ' page's toggle back to True after the third-party toggle was clicked.
                SelectedPage = SelectedPage
                _hideOverlayAction.Invoke()
                Return
            End If


            If selectedPage.HasChanges Then
                selectedPage.SaveChanges()
            End If
            _clearForwardHistoryAction.Invoke()
            _pushBackHistoryAction.Invoke()


            If SoftwarePoliciesViewModel Is Nothing Then
                _showLoadAction.Invoke()
                SoftwarePoliciesViewModel = New PatchManagerSoftwarePoliciesViewModel(_unitOfWorkFactory, _backAction, _showOverlayAction, _hideOverlayAction, _showLoadAction, _hideLoadAction)
                If prop IsNot Nothing Then
                    Task.Factory.StartNew(Sub() SoftwarePoliciesViewModel.AfterInitialCreationSetup(False, CInt(prop)))
                Else
                    Task.Factory.StartNew(Sub() SoftwarePoliciesViewModel.AfterInitialCreationSetup(False))
                End If
            ElseIf prop IsNot Nothing Then
                SoftwarePoliciesViewModel.SelectedPolicy = CInt(prop)
                SoftwarePoliciesViewModel.ShowPolicy()
            Else
                SoftwarePoliciesViewModel.ShowPolicy()
            End If


            selectedPage = SoftwarePoliciesViewModel
        Catch ex As Exception
            LogExceptionAndShowMessage("Loading third party update policies page", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    Private _showRebootPolicies As New RelayCommand(AddressOf ShowRebootPoliciesAction)
    Public ReadOnly Property ShowRebootPoliciesCommand() As ICommand
        Get
            Return _showRebootPolicies
        End Get
    End Property
    Private Sub ShowRebootPoliciesAction(prop As Object)

        Try
            If selectedPage Is rebootPoliciesViewModel Then Return
            If selectedPage.HasChanges Then
                selectedPage.SaveChanges()
            End If
            _clearForwardHistoryAction.Invoke()
            _pushBackHistoryAction.Invoke()

            ' Same create-or-reselect logic as the Microsoft update policies page.
            If RebootPoliciesViewModel Is Nothing Then
                _showLoadAction.Invoke()
                RebootPoliciesViewModel = New PatchManagerRebootPoliciesViewModel(_unitOfWorkFactory, _backAction, _showOverlayAction, _hideOverlayAction, _showLoadAction, _hideLoadAction)
                If prop IsNot Nothing Then
                    Task.Factory.StartNew(Sub() RebootPoliciesViewModel.AfterInitialCreationSetup(False, CInt(prop)))
                Else
                    Task.Factory.StartNew(Sub() RebootPoliciesViewModel.AfterInitialCreationSetup(False))
                End If
            ElseIf prop IsNot Nothing Then
                RebootPoliciesViewModel.SelectedPolicy = CInt(prop)
                RebootPoliciesViewModel.ShowPolicy()
            Else
                RebootPoliciesViewModel.ShowPolicy()
            End If


            selectedPage = rebootPoliciesViewModel
        Catch ex As Exception
            LogExceptionAndShowMessage("Loading reboot policies page", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    Private _showApprovalPolicies As New RelayCommand(AddressOf ShowApprovalPoliciesAction)
    Public ReadOnly Property ShowApprovalPoliciesCommand() As ICommand
        Get
            Return _showApprovalPolicies
        End Get
    End Property
    Private Sub ShowApprovalPoliciesAction(prop As Object)
        Try
            If SelectedPage Is ApprovalPoliciesViewModel Then Return
            If SelectedPage.HasChanges Then
                SelectedPage.SaveChanges()
            End If

            _ClearForwardHistoryAction.Invoke()
            _PushBackHistoryAction.Invoke()

            If ApprovalPoliciesViewModel Is Nothing Then

                _showLoadAction.Invoke()
                ' Unlike the other policy pages, the still-boxed id goes to the constructor and
                ' setup has a single form; an existing page selects the policy through
                ' SelectPolicy instead of a property.
                ApprovalPoliciesViewModel = New PatchManagerApprovalPoliciesViewModel(_unitOfWorkFactory, _backAction, _showOverlayAction, _hideOverlayAction, _showLoadAction, _hideLoadAction, prop)

                Task.Factory.StartNew(Sub() ApprovalPoliciesViewModel.AfterInitialCreationSetup(False))
            ElseIf prop IsNot Nothing Then
                ApprovalPoliciesViewModel.SelectPolicy(CInt(prop))
                ApprovalPoliciesViewModel.ShowPolicy()
            Else
                ApprovalPoliciesViewModel.ShowPolicy()
            End If

            SelectedPage = ApprovalPoliciesViewModel
        Catch ex As Exception
            LogExceptionAndShowMessage("Loading approval policies page", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    Private _showGeneralSettings As New RelayCommand(AddressOf ShowGeneralSettingsAction)
    Public ReadOnly Property ShowGeneralSettingsCommand As ICommand
        Get
            Return _showGeneralSettings
        End Get
    End Property
    Private Sub ShowGeneralSettingsAction(prop As Object)
        Try
            If SelectedPage Is GeneralSettingsViewModel Then Return
            If SelectedPage.HasChanges Then
                SelectedPage.SaveChanges()
            End If

            _ClearForwardHistoryAction.Invoke()
            _PushBackHistoryAction.Invoke()


            ' General settings takes no policy id; an existing instance is shown again with no
            ' reload or ShowPolicy call.
            If GeneralSettingsViewModel Is Nothing Then
                _showLoadAction.Invoke()
                GeneralSettingsViewModel = New PatchManagerGeneralSettingsViewModel(_unitOfWorkFactory, _backAction, _showOverlayAction, _hideOverlayAction, _showLoadAction, _hideLoadAction)
                Task.Factory.StartNew(Sub() GeneralSettingsViewModel.AfterInitialCreationSetup(False))
            End If

            SelectedPage = GeneralSettingsViewModel
        Catch ex As Exception
            LogExceptionAndShowMessage("Loading general settings page", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try
    End Sub

    ''' <summary>
    ''' Select Case True runs the first case whose condition is True, so the order decides which
    ''' page refreshes. Each Refresh runs on a background task bound to the instance present at that
    ''' moment.
    ''' </summary>
    Sub RefreshSelectedPage()
        Select Case True
            Case selectedPage Is groupsViewModel
                Task.Factory.StartNew(AddressOf groupsViewModel.Refresh)
            Case selectedPage Is installPoliciesViewModel
                Task.Factory.StartNew(AddressOf installPoliciesViewModel.Refresh)
            Case selectedPage Is softwarePoliciesViewModel
                Task.Factory.StartNew(AddressOf softwarePoliciesViewModel.Refresh)
            Case selectedPage Is rebootPoliciesViewModel
                Task.Factory.StartNew(AddressOf rebootPoliciesViewModel.Refresh)
            Case selectedPage Is approvalPoliciesViewModel
                Task.Factory.StartNew(AddressOf approvalPoliciesViewModel.Refresh)
            Case selectedPage Is generalSettingsViewModel
                Task.Factory.StartNew(AddressOf generalSettingsViewModel.Refresh)
            ' No known page is selected, so no refresh will run, and the loading indicator is
            ' hidden here directly.
            Case Else
                _hideLoadAction.Invoke()
        End Select
    End Sub

    Private _openDocumentationLinkCommand As ICommand = New RelayCommand(AddressOf OpenDocumentationLinkAction)
    ReadOnly Property OpenDocumentationLinkCommand As ICommand
        Get
            Return _openDocumentationLinkCommand
        End Get
    End Property

    ''' <summary>
    ''' Only a String parameter is opened and anything else is ignored. Process.Start hands the URL
    ''' to the operating system shell to open; a failure is only logged and not shown to the user.
    ''' </summary>
    Private Sub OpenDocumentationLinkAction(param As Object)
        Try
            If TypeOf param Is String Then
                Process.Start(CStr(param))
            End If
        Catch ex As Exception
            LogEvent("Error: The patchmanager failed to navigate to the desired documentaiton URL. Ex. Message: " & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Each call returns a new unit of work from the factory instead of a shared one.
    ''' </summary>
    Private Function GetUnitOfWork() As EvvaLin.Data.Access.Interfaces.IUnitOfWork
        Return _unitOfWorkFactory.CreateUnitOfWork()
    End Function

End Class
End Namespace
