' Drives a patch-manager setup wizard of seven page view models, shown as two bound groups: four
' pages in Pages1 and three in Pages2, with only one group enabled at a time. The Next and Back
' commands switch the enabled group when the user crosses the boundary page. Cancel on any page
' raises CloseWizard(False). Finish on the last page turns the imported approval rows into
' approval policies, per-OS patch approval settings and group links, then creates default policies
' for any of three fixed group GUIDs that the import did not cover, and raises CloseWizard(True).
' Each database access goes through a fresh unit of work from the injected factory.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports IxbeDor
Imports IxbeDor.WizardControl
Imports MireVia.ViewModels
Imports MireVia.PatchManagerModels

Public Class PMWizardPatchManagerWizardBaseViewModel
    Inherits ViewModelBase

#Region " Private Properties "

    ''' <summary>
    ''' Used only through GetUnitOfWork, which builds a new unit of work on every call.
    ''' </summary>
    Private _unitOfWorkFactory As IUnitOfWorkFactory

    ''' <summary>
    ''' Holds all seven pages in wizard order; Pages1 and Pages2 split these same instances into two
    ''' groups.
    ''' </summary>
    Private _pages As New ObservableCollection(Of IWizardPage)

    Private _pages1 As New ObservableCollection(Of IWizardPage)
    ''' <summary>
    ''' Starts enabled while Pages2 also starts enabled; the first Next or Back across the boundary
    ''' leaves only one group enabled.
    ''' </summary>
    Private _pages1Enabled As Boolean = True
    Private _pages1SelectedIndex As Integer

    Private _pages2 As New ObservableCollection(Of IWizardPage)
    Private _pages2Enabled As Boolean = True
    Private _pages2SelectedIndex As Integer
    Private introPage As PMWizardIntroductionPageViewModel
    Private patchPoliciesPage As PMWizardPatchPoliciesPageViewModel
    Private patchGroupsPage As PMWizardPatchGroupsPageViewModel
    Private stagedDevelopmentPage As PMWizardStagedDeploymentPageViewModel
    Private gettingStartedPage As PMWizardGettingStartedPageViewModel
    Private importPatchApprovalsPage As PMWizardImportPatchApprovalsViewModel
    Private finishPage As PMWizardFinishPageViewModel

#End Region

#Region " Properties "

    Public Property Pages As ObservableCollection(Of IWizardPage)
        Get
            Return _pages
        End Get
        Set(value As ObservableCollection(Of IWizardPage))
            SetProperty(_pages, value, "Pages")
        End Set
    End Property

    Public Property Pages1 As ObservableCollection(Of IWizardPage)
        Get
            Return _pages1
        End Get
        Set(value As ObservableCollection(Of IWizardPage))
            SetProperty(_pages1, value, "Pages1")
        End Set
    End Property

    Public Property Pages1Enabled As Boolean
        Get
            Return _pages1Enabled
        End Get
        Set(value As Boolean)
            SetProperty(_pages1Enabled, value, "Pages1Enabled")
        End Set
    End Property

    Public Property Pages1SelectedIndex As Integer
        Get
            Return _pages1SelectedIndex
        End Get
        Set(value As Integer)
            SetProperty(_pages1SelectedIndex, value, "Pages1SelectedIndex")
        End Set
    End Property

    Public Property Pages2 As ObservableCollection(Of IWizardPage)
        Get
            Return _pages2
        End Get
        Set(value As ObservableCollection(Of IWizardPage))
            SetProperty(_pages2, value, "Pages2")
        End Set
    End Property

    Public Property Pages2Enabled As Boolean
        Get
            Return _pages2Enabled
        End Get
        Set(value As Boolean)
            SetProperty(_pages2Enabled, value, "Pages2Enabled")
        End Set
    End Property

    Public Property Pages2SelectedIndex As Integer
        Get
            Return _pages2SelectedIndex
        End Get
        Set(value As Integer)
            SetProperty(_pages2SelectedIndex, value, "Pages2SelectedIndex")
        End Set
    End Property

#End Region

#Region " Events "

    Event CloseWizard(dialogResult As Boolean)

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Builds each page once and shares each instance between Pages and the matching group, so a
    ''' page's state is the same in both views. Only the import page receives the factory, because
    ''' it reads data.
    ''' </summary>
    Public Sub New(unitOfWorkFactory As IUnitOfWorkFactory)

        _unitOfWorkFactory = unitOfWorkFactory

        introPage = New PMWizardIntroductionPageViewModel
        patchPoliciesPage = New PMWizardPatchPoliciesPageViewModel
        patchGroupsPage = New PMWizardPatchGroupsPageViewModel
        stagedDevelopmentPage = New PMWizardStagedDeploymentPageViewModel
        gettingStartedPage = New PMWizardGettingStartedPageViewModel
        importPatchApprovalsPage = New PMWizardImportPatchApprovalsViewModel(unitOfWorkFactory)
        finishPage = New PMWizardFinishPageViewModel

        ' Every page's cancel action goes to the same handler, so cancelling anywhere closes the
        ' wizard with a false result.
        AddHandler introPage.CancelAction.ActionExecuted, AddressOf CancelAction
        AddHandler patchPoliciesPage.CancelAction.ActionExecuted, AddressOf CancelAction
        AddHandler patchGroupsPage.CancelAction.ActionExecuted, AddressOf CancelAction
        AddHandler stagedDevelopmentPage.CancelAction.ActionExecuted, AddressOf CancelAction
        AddHandler gettingStartedPage.CancelAction.ActionExecuted, AddressOf CancelAction
        AddHandler importPatchApprovalsPage.CancelAction.ActionExecuted, AddressOf CancelAction
        AddHandler finishPage.CancelAction.ActionExecuted, AddressOf CancelAction

        ' Only the finish page has a finish handler; the save work runs only from the last page.
        AddHandler finishPage.FinishAction.ActionExecuted, AddressOf FinishAction

        _pages.Add(introPage)
        _pages.Add(patchPoliciesPage)
        _pages.Add(patchGroupsPage)
        _pages.Add(stagedDevelopmentPage)
        _pages.Add(gettingStartedPage)
        _pages.Add(importPatchApprovalsPage)
        _pages.Add(finishPage)

        ' The last page of this group is "Staged Deployment", which NextEnableAction checks for.
        _pages1.Add(introPage)
        _pages1.Add(patchPoliciesPage)
        _pages1.Add(patchGroupsPage)
        _pages1.Add(stagedDevelopmentPage)

        ' The first page of this group is "Getting Started", which BackEnableAction checks for.
        _pages2.Add(gettingStartedPage)
        _pages2.Add(importPatchApprovalsPage)
        _pages2.Add(finishPage)

    End Sub

#End Region

#Region " Commands "

    Private ReadOnly _nextEnableCommand As New RelayCommand(AddressOf NextEnableAction)

    Public ReadOnly Property NextEnableCommand As ICommand
        Get
            Return _nextEnableCommand
        End Get
    End Property

    ''' <summary>
    ''' The argument is cast straight to IWizardPage, so the binding must pass the current page.
    ''' Moving forward from the page titled "Staged Deployment" disables the first group and enables
    ''' the second. Any other title changes nothing.
    ''' </summary>
    Private Sub NextEnableAction(prop As Object)

        If CType(prop, IWizardPage).Title = "Staged Deployment" Then
            Pages1Enabled = False
            Pages2Enabled = True
        End If
    End Sub

    Private ReadOnly _backEnableCommand As New RelayCommand(AddressOf BackEnableAction)

    Public ReadOnly Property BackEnableCommand As ICommand
        Get
            Return _backEnableCommand
        End Get
    End Property

    ''' <summary>
    ''' Mirrors NextEnableAction: moving back from "Getting Started" enables the first group again
    ''' and disables the second. The title comparison is exact and case-sensitive.
    ''' </summary>
    Private Sub BackEnableAction(prop As Object)

        If CType(prop, IWizardPage).Title = "Getting Started" Then
            Pages1Enabled = True
            Pages2Enabled = False
        End If
    End Sub

#End Region

#Region " Private Actions "

    Private Sub CancelAction(sender As Object, e As CancelEventArgs)
        RaiseEvent CloseWizard(False)
    End Sub

    ''' <summary>
    ''' Each of the three GUID strings starts in a to-do list. The import loop removes a GUID when
    ''' an imported row carries it. The fallback block later creates a default policy for every GUID
    ''' still in the list.
    ''' </summary>
    Private Sub FinishAction(sender As Object, e As CancelEventArgs)

        Dim newPatchApprovalSetting As String = "3ac1e891-f1fb-11e1-b4ec-1231391d2d19"
        Dim newServerOsStagedPolicy As String = "3ac40478-f1fb-11e1-b4ec-1231391d2d19"
        Dim newWorkstationOsStagedPolicy As String = "3ac40b79-f1fb-11e1-b4ec-1231391d2d19"

        Dim guids = New List(Of String) From {
                newPatchApprovalSetting,
                newServerOsStagedPolicy,
                newWorkstationOsStagedPolicy
                }

        ' Four separate units of work are used below. ApprovalPolicies are committed one at a time
        ' through unitOfWork. Approval settings are committed in batches. PatchGroupPolicies are
        ' committed once after the loop. All group approval links from both branches are committed
        ' once at the end.
        Dim unitOfWork As IUnitOfWork = GetUnitOfWork()
        Dim groupPolicyUnitOfWork As IUnitOfWork = GetUnitOfWork()

        ' Create policies and approvals for imported patch approval settings.
        If importPatchApprovalsPage IsNot Nothing AndAlso importPatchApprovalsPage.PatchApprovals IsNot Nothing Then

            ' Only rows the user marked with CreatePolicy are turned into policies; an empty
            ' result skips the whole import block.
            Dim approvalPoliciesToCreate = importPatchApprovalsPage.PatchApprovals.Where(Function(pa) pa.CreatePolicy).ToList()

            If approvalPoliciesToCreate IsNot Nothing AndAlso approvalPoliciesToCreate.Count > 0 Then

                Dim hotfixApprovalPolicyUnitOfWork = GetUnitOfWork()
                Dim approvalsUnitOfWork = GetUnitOfWork()

                For Each approvalPolicy In approvalPoliciesToCreate

                    Dim approvalPolicyToCreate = New ApprovalPolicy()
                    ' A row carrying the first GUID gets a fixed name and requires approval, in
                    ' place of the name it was imported with.
                    If approvalPolicy.GUID = newPatchApprovalSetting Then
                        approvalPolicyToCreate.Name = "Approvals - Default"
                        approvalPolicyToCreate.RequiresApproval = True
                        guids.Remove(newPatchApprovalSetting)
                    Else
                        approvalPolicyToCreate.Name = approvalPolicy.ApprovalPolicyName
                    End If

                    ' Rows carrying the server or workstation GUID keep their imported name; the
                    ' match only stops the fallback block from creating a second policy for that
                    ' GUID.
                    If approvalPolicy.GUID = newServerOsStagedPolicy Then
                        guids.Remove(newServerOsStagedPolicy)
                    ElseIf approvalPolicy.GUID = newWorkstationOsStagedPolicy Then
                        guids.Remove(newWorkstationOsStagedPolicy)
                    End If

                    approvalPolicyToCreate.PilotDelayTime = 2
                    approvalPolicyToCreate.ProductionDelayTime = 2
                    unitOfWork.ApprovalPolicies.Add(approvalPolicyToCreate)
                    ' The policy is committed before its ID is copied into the approval settings
                    ' and the group link below.
                    unitOfWork.CommitChanges(False)

                    Dim hotfixCounter As Integer = 0

                    ' For each hotfix in the row's group, every matching HotfixData row adds one
                    ' approval setting with that row's OS. The anonymous projection and ToList run
                    ' the query before the OS values are read.
                    For Each hotfixGroup In GetUnitOfWork().HotfixGroups.GetAll().Where(Function(hg) hg.GroupID = approvalPolicy.GroupId).ToList()

                        For Each hotfixApprovalOS In GetUnitOfWork().HotfixData.GetAll().Where(Function(hfd) hfd.HotFixID = hotfixGroup.HotFixID).Select(Function(hfd) New With {hfd.OS}).ToList().Select(Function(hfd) hfd.OS)

                            Dim patchApprovalSetting = New PatchApprovalSetting()
                            patchApprovalSetting.ApprovalPolicyID = approvalPolicyToCreate.ID
                            patchApprovalSetting.HotFixID = hotfixGroup.HotFixID
                            patchApprovalSetting.OS = hotfixApprovalOS
                            ' The group's old approved state is converted to the new numeric code.
                            ' For example, Declined converts to 2, and the next check then marks
                            ' that setting's Stage as Successful.
                            patchApprovalSetting.Approval = ConvertOldApprovalSettingToNewApprovalSetting(CType(
                            hotfixGroup.Approved, EvvaLinCommon.ManagedEnums.HotfixApprovedState))

                            If patchApprovalSetting.Approval = 2 Then
                                patchApprovalSetting.Stage = Entities.PatchApprovalStatus.Successful
                            End If

                            patchApprovalSetting.SetBy = "Import"
                            patchApprovalSetting.SetTime = Now()
                            patchApprovalSetting.Version = ""

                            hotfixApprovalPolicyUnitOfWork.PatchApprovalSettings.Add(patchApprovalSetting)

                            hotfixCounter += 1

                            ' The counter resets after each flush, so the batch unit of work
                            ' commits once every 501 adds. Example: 1,200 settings trigger flushes
                            ' at the 501st and 1,002nd adds, and the commit after the loop saves
                            ' the last 198.
                            If hotfixCounter > 500 Then
                                hotfixCounter = 0
                                hotfixApprovalPolicyUnitOfWork.CommitChanges(False)
                            End If
                        Next
                    Next

                    hotfixApprovalPolicyUnitOfWork.CommitChanges(False)

                    ' A PatchGroupPolicy is created only for groups that are not of type Computer.
                    ' Its four policy fields are all set to -1.
                    If approvalPolicy.GroupType <> Entities.GroupType.Computer Then
                        Dim patchGroupPolicy = New PatchGroupPolicy()
                        patchGroupPolicy.GroupID = approvalPolicy.GroupId
                        patchGroupPolicy.GroupName = approvalPolicy.GroupName
                        patchGroupPolicy.Membership = approvalPolicy.Membership
                        patchGroupPolicy.ComputerLevelOverride = -1
                        patchGroupPolicy.InstallPolicy = -1
                        patchGroupPolicy.RebootPolicy = -1
                        patchGroupPolicy.SoftwarePolicy = -1
                        approvalsUnitOfWork.PatchGroupPolicies.Add(patchGroupPolicy)
                    End If

                    Dim patchGroupApprovalPolicy = New PatchGroupApprovalPolicy
                    patchGroupApprovalPolicy.GroupID = approvalPolicy.GroupId
                    patchGroupApprovalPolicy.GroupName = approvalPolicy.GroupName
                    patchGroupApprovalPolicy.ApprovalPolicyID = approvalPolicyToCreate.ID
                    ' Leading asterisks are stripped only from names of policies that require
                    ' approval, so "*Name" becomes "Name" in the link. Other names are copied as
                    ' they are.
                    patchGroupApprovalPolicy.PolicyName = If(approvalPolicyToCreate.RequiresApproval,
                        approvalPolicyToCreate.Name.TrimStart("*"c),
                        approvalPolicyToCreate.Name)
                    patchGroupApprovalPolicy.SetBy = "Import"
                    patchGroupApprovalPolicy.SetTime = Now()
                    groupPolicyUnitOfWork.PatchGroupApprovalPolicies.Add(patchGroupApprovalPolicy)

                Next

                approvalsUnitOfWork.CommitChanges(False)

            End If

        End If

        ' The number of GUIDs left, from 1 to 3, decides which filter runs. Example: if the import
        ' covered only the server GUID, two remain and Case 2 matches groups carrying either of
        ' the other two GUIDs.
        If guids.Count > 0 Then
            Dim groups As List(Of MasterGroup) = Nothing

            Select Case guids.Count
                Case 1
                    groups = GetUnitOfWork().MasterGroups.GetAll().Where(Function(g) g.GUID = guids(0)).ToList()
                Case 2
                    groups = GetUnitOfWork().MasterGroups.GetAll().Where(Function(g) g.GUID = guids(0) OrElse g.GUID = guids(1)).ToList()
                Case 3
                    groups = GetUnitOfWork().MasterGroups.GetAll().Where(Function(g) g.GUID = guids(0) OrElse g.GUID = guids(1) OrElse g.GUID = guids(2)).ToList()
            End Select

            If groups.Count > 0 Then

                ' A new policy is made for each matched group and named by its GUID. If two groups
                ' share a GUID, each gets its own policy.
                For Each group In groups
                    Dim approvalPolicy = New ApprovalPolicy()
                    If group.GUID = newPatchApprovalSetting Then
                        approvalPolicy.Name = "Approvals - Default"
                        approvalPolicy.RequiresApproval = True
                    ElseIf group.GUID = newServerOsStagedPolicy Then
                        approvalPolicy.Name = "Server OS"
                    ElseIf group.GUID = newWorkstationOsStagedPolicy Then
                        approvalPolicy.Name = "Workstation OS"
                    End If

                    approvalPolicy.PilotDelayTime = 2
                    approvalPolicy.ProductionDelayTime = 2
                    ' This is committed at once for the same reason as in the import loop: its ID
                    ' goes into the group link that follows.
                    unitOfWork.ApprovalPolicies.Add(approvalPolicy)
                    unitOfWork.CommitChanges(False)

                    Dim patchGroupApprovalPolicy = New PatchGroupApprovalPolicy
                    patchGroupApprovalPolicy.GroupID = group.GroupID
                    patchGroupApprovalPolicy.GroupName = group.FullName
                    patchGroupApprovalPolicy.ApprovalPolicyID = approvalPolicy.ID
                    patchGroupApprovalPolicy.PolicyName = If(approvalPolicy.RequiresApproval,
                        approvalPolicy.Name.TrimStart("*"c),
                        approvalPolicy.Name)
                    patchGroupApprovalPolicy.SetBy = "Import"
                    patchGroupApprovalPolicy.SetTime = Now()
                    groupPolicyUnitOfWork.PatchGroupApprovalPolicies.Add(patchGroupApprovalPolicy)

                Next
            End If
        End If

        ' One commit saves the group approval links from both the import branch and the fallback
        ' branch. The wizard then closes with a true result.
        groupPolicyUnitOfWork.CommitChanges(False)

        RaiseEvent CloseWizard(True)
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Maps the old hotfix approval enum onto the integer codes stored in
    ''' PatchApprovalSetting.Approval: Approved 1, Declined 2, Enabled 3, Disabled 4. None, Unknown
    ''' and any unlisted value all map to 0.
    ''' </summary>
    Private Function ConvertOldApprovalSettingToNewApprovalSetting(oldApprovalSetting As EvvaLinCommon.ManagedEnums.HotfixApprovedState) As Integer
        Dim newApprovalSetting As Integer

        Select Case oldApprovalSetting
            Case EvvaLinCommon.ManagedEnums.HotfixApprovedState.Disabled
                newApprovalSetting = 4
            Case EvvaLinCommon.ManagedEnums.HotfixApprovedState.Approved
                newApprovalSetting = 1
            Case EvvaLinCommon.ManagedEnums.HotfixApprovedState.Declined
                newApprovalSetting = 2
            Case EvvaLinCommon.ManagedEnums.HotfixApprovedState.None, EvvaLinCommon.ManagedEnums.HotfixApprovedState.Unknown
                newApprovalSetting = 0
            Case EvvaLinCommon.ManagedEnums.HotfixApprovedState.Enabled
                newApprovalSetting = 3
            Case Else
                newApprovalSetting = 0
        End Select

        Return newApprovalSetting
    End Function

#End Region

    ''' <summary>
    ''' A new unit of work is created on each call, so the queries inside the import loop never
    ''' share tracked entities with the units that save data.
    ''' </summary>
    Private Function GetUnitOfWork() As IUnitOfWork
        Return _unitOfWorkFactory.CreateUnitOfWork()
    End Function

End Class
