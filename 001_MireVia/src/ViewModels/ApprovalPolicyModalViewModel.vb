' Backs a modal that lists, for one hotfix ID and OS pair, each approval policy's setting row, and
' lets the user change a row's approval value or patching stage. The constructor stores the
' factory, opens a unit of work, reads the user's override-create permission into ApprovalEnabled,
' and builds the grid list. Each command shows a nested modal, with OverlayVisibility set to
' Visible only while that dialog is open. It then writes through a new unit of work, commits,
' writes an audit entry and rebuilds the list. Because VB names are case-insensitive, each
' GetUnitOfWork call here runs getunitofWork and gets a new unit of work.
Imports System.ComponentModel
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.FilterModels
Imports EvvaLin.Repositories
Imports IxbeDor

Namespace ViewModels
  Public Class ApprovalPolicyModalViewModel
    Inherits ViewModelBase
#Region " Vars "
    Private _unitOfWorkFactory As EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory
    Private _unitofWork As EvvaLin.Data.Access.Interfaces.IUnitOfWork
    Private _mastergroupsQueryables As IQueryable(Of MasterGroup)
    Private _patchApprovalSettingsQueryables As IQueryable(Of PatchApprovalSetting)
    Private _patchGroupApprovalPoliciesQueryables As IQueryable(Of PatchGroupApprovalPolicy)
    Private _hotfixQueryable As IQueryable(Of Hotfix)
    Private _hotfixID As String
    Private _os As String
    ''' <summary>
    ''' A value of -1 means no policy is excluded. Any other value is an approval policy ID that
    ''' BuildApprovalPoliciesCollection leaves out of the list.
    ''' </summary>
    Private _ignoreID As Integer
    ''' <summary>
    ''' CancelAction invokes this directly, so it must be assigned through CloseAction before
    ''' CancelCommand can run.
    ''' </summary>
    Private _closeAction As Action
    Private _approvalPolicyCollection As ObjectModel.ObservableCollection(Of PatchManagerModels.ApprovalGridListItem)
    Private _selectedApprovalPolicy As PatchManagerModels.ApprovalGridListItem
    Private _overlayVisibility As Windows.Visibility = Windows.Visibility.Hidden
    Private _approvalEnabled As Boolean
#End Region

#Region " Properties "
    Public Property CloseAction As Action
      Get
        Return _closeAction
      End Get
      Set(value As Action)
        _closeAction = value
      End Set
    End Property
    ''' <summary>
    ''' BuildApprovalPoliciesCollection replaces this collection with a new instance through the
    ''' setter instead of editing the existing one, so the change goes through SetProperty.
    ''' </summary>
    Public Property ApprovalPolicyCollection As ObjectModel.ObservableCollection(Of PatchManagerModels.ApprovalGridListItem)
      Get
        Return _approvalPolicyCollection
      End Get
      Set(value As ObjectModel.ObservableCollection(Of PatchManagerModels.ApprovalGridListItem))
        SetProperty(_approvalPolicyCollection, value)
      End Set
    End Property

    Public Property SelectedApprovalPolicy As PatchManagerModels.ApprovalGridListItem
      Get
        Return _selectedApprovalPolicy
      End Get
      Set(value As PatchManagerModels.ApprovalGridListItem)
        SetProperty(_selectedApprovalPolicy, value)
      End Set
    End Property

    Public Property OverlayVisibility As Windows.Visibility
      Get
        Return _overlayVisibility
      End Get
      Set(value As Windows.Visibility)
        SetProperty(_overlayVisibility, value)
      End Set
    End Property

    Public Property ApprovalEnabled() As Boolean
      Get
        Return _approvalEnabled
      End Get
      Set(value As Boolean)
        SetProperty(_approvalEnabled, value, NameOf(ApprovalEnabled))
      End Set
    End Property

#End Region

    ''' <summary>
    ''' The factory must be stored before getunitofWork is called, because that method reads
    ''' _unitOfWorkFactory. If ignoreID is omitted it is -1, and no policy is filtered out.
    ''' </summary>
    Public Sub New(ByRef UnitOfWorkFactory As EvvaLin.Data.Access.Interfaces.IUnitOfWorkFactory, hotfixID As String, os As String, Optional ignoreID As Integer = -1)
      _unitOfWorkFactory = UnitOfWorkFactory
      _unitofWork = getunitofWork()
      _mastergroupsQueryables = _unitofWork.MasterGroups.GetAll
      _patchApprovalSettingsQueryables = _unitofWork.PatchApprovalSettings.GetAll()
      _patchGroupApprovalPoliciesQueryables = _unitofWork.PatchGroupApprovalPolicies.GetAll
      _hotfixQueryable = _unitofWork.Hotfixes.GetAll
      _hotfixID = hotfixID
      _os = os
      _ignoreID = ignoreID

      ' Only users who hold the group approval policy override-create permission get
      ' ApprovalEnabled set to True.
      If g_Permissions.SystemAccess(EvvaLinCommon.PermissionsManager.UserPermissions.Patch_Manager_Detail_Group_Approval_Policy_Overrides_Create) Then
        ApprovalEnabled = True
      Else
        ApprovalEnabled = False
      End If

      BuildApprovalPoliciesCollection()
    End Sub

#Region " Commands "
    Private _cancel As New RelayCommand(AddressOf CancelAction)
    Public ReadOnly Property CancelCommand As Windows.Input.ICommand
      Get
        Return _cancel
      End Get
    End Property
    Private Sub CancelAction(prop As Object)
      _closeAction.Invoke()
    End Sub

    Private _refresh As New RelayCommand(AddressOf RefreshAction)
    Public ReadOnly Property RefreshCommand As Windows.Input.ICommand
      Get
        Return _refresh
      End Get
    End Property
    ''' <summary>
    ''' Rebuilding re-reads the settings through a new unit of work, so changes committed since the
    ''' last build show up.
    ''' </summary>
    Private Sub RefreshAction(prop As Object)
      BuildApprovalPoliciesCollection()
    End Sub

    Private _changePatchSetting As New RelayCommand(AddressOf ChangePatchSettingAction)
    Public ReadOnly Property ChangePatchSettingCommand As Windows.Input.ICommand
      Get
        Return _changePatchSetting
      End Get
    End Property
    ''' <summary>
    ''' A choice above zero from a confirmed dialog updates the selected policy's setting row. A
    ''' choice of zero deletes that row and lowers the hotfix's policy count. The ElseIf branch
    ''' checks SelectedPatchSetting alone, not DialogResult.
    ''' </summary>
    Private Sub ChangePatchSettingAction(prop As Object)
      Dim VM As New SelectPatchSettingModalViewModel
      Dim View As New SelectPatchSettingModal(VM)
      OverlayVisibility = Windows.Visibility.Visible
      View.ShowDialog()
      OverlayVisibility = Windows.Visibility.Hidden
      If VM.DialogResult = True AndAlso VM.SelectedPatchSetting > 0 Then
        ' This hotfix record is looked up by LTProductKey and is used only for the title in the
        ' audit message.
        Dim nhf As HotfixData = GetUnitOfWork.HotfixData.GetAll.Where(Function(x) x.LTProductKey = _hotfixID AndAlso x.OS = _os).FirstOrDefault
        Dim nAP As ApprovalPolicy = GetUnitOfWork.ApprovalPolicies.GetAll.Where(Function(x) x.ID = SelectedApprovalPolicy.approvalID).FirstOrDefault
        ' The setting row is read, changed and committed through this single unit of work, so the
        ' Update and the commit act on the same instance.
        Dim UOW = GetUnitOfWork()
        Dim APS As PatchApprovalSetting = UOW.PatchApprovalSettings.GetAll.Where(Function(x) x.ApprovalPolicyID = SelectedApprovalPolicy.approvalID AndAlso x.HotFixID = _hotfixID AndAlso x.OS = _os).FirstOrDefault
        APS.Approval = VM.SelectedPatchSetting
        APS.SetBy = g_Permissions.User.Name
        APS.SetTime = Date.Now
        UOW.PatchApprovalSettings.Update(APS)
        UOW.CommitChanges()
        g_Audit.AuditAction(String.Format("Patch '{0}' Approval was set to '{1}' for Approval Policy '{2}'", nhf.Title, GetDescription(CType(APS.Approval, PatchApprovalSettings)), nAP.Name), AuditEventType.HotfixApprovalSet, nAP.ID, objDBFrm)
      ElseIf VM.SelectedPatchSetting = 0 Then
        Dim nAP As ApprovalPolicy = GetUnitOfWork.ApprovalPolicies.GetAll.Where(Function(x) x.ID = SelectedApprovalPolicy.approvalID).FirstOrDefault

        Dim UOW = GetUnitOfWork()
        Dim APS As PatchApprovalSetting = UOW.PatchApprovalSettings.GetAll.Where(Function(x) x.ApprovalPolicyID = SelectedApprovalPolicy.approvalID AndAlso x.HotFixID = _hotfixID AndAlso x.OS = _os).FirstOrDefault
        ' The delete and the ApprovalPolicyCount decrement on the HotfixData row with the same
        ' HotFixID and OS are committed together in one CommitChanges call.
        UOW.PatchApprovalSettings.Delete(APS)

        Dim HD As New HotfixData
        HD = UOW.HotfixData.GetAll.Where(Function(x) x.HotFixID = APS.HotFixID AndAlso x.OS = APS.OS).FirstOrDefault
        HD.ApprovalPolicyCount -= 1
        UOW.HotfixData.Update(HD)

        UOW.CommitChanges()
        g_Audit.AuditAction(String.Format("Patch '{0}' Approval was set to '{1}' for Approval Policy '{2}'", HD.Title, GetDescription(PatchApprovalSettings.NotSet), nAP.Name), AuditEventType.HotfixApprovalSet, nAP.ID, objDBFrm)
      End If


      ' Both branches end with a rebuild so the grid shows what was just committed.
      RefreshAction(Nothing)
    End Sub

    Private _changeSetPatchStage As New RelayCommand(AddressOf ChangeSetPatchStageAction)
    Public ReadOnly Property ChangeSetPatchStageCommand As Windows.Input.ICommand
      Get
        Return _changeSetPatchStage
      End Get
    End Property
    Private Sub ChangeSetPatchStageAction(prop As Object)
      ' The grid's Stage holds an enum name produced by ToString in
      ' BuildApprovalPoliciesCollection, such as "Production", and this parses it back into a
      ' PatchingStages value.
      Dim CurrentStage As PatchingStages = PatchingStages.Parse(GetType(PatchingStages), _selectedApprovalPolicy.Stage)
      Dim VM As New SelectPatchStageModalViewModel(CurrentStage, True)
      Dim View As New SelectPatchStageModal(VM)
      OverlayVisibility = Windows.Visibility.Visible
      View.ShowDialog()
      OverlayVisibility = Windows.Visibility.Hidden
      ' A value of -1 means no stage was chosen, so nothing is written.
      If VM.DialogResult = True AndAlso VM.SelectedPatchStage <> -1 Then
        ' The ID is saved before the rebuild because the rebuild creates new grid items. The old
        ' selected item will not be in the new collection, so the selection is found again by this
        ' ID.
        Dim selectedApprovalPolicyID As Integer = SelectedApprovalPolicy.approvalID
        Dim UOW = GetUnitOfWork()
        Dim APS As PatchApprovalSetting = UOW.PatchApprovalSettings.GetAll.Where(Function(x) x.ApprovalPolicyID = SelectedApprovalPolicy.approvalID AndAlso x.HotFixID = _hotfixID AndAlso x.OS = _os).FirstOrDefault
        APS.Stage = VM.SelectedPatchStage
        UOW.PatchApprovalSettings.Update(APS)
        UOW.CommitChanges()

        BuildApprovalPoliciesCollection()
        SelectedApprovalPolicy = ApprovalPolicyCollection.Where(Function(x) x.approvalID = selectedApprovalPolicyID).FirstOrDefault
        g_Audit.AuditAction("Patch " & _hotfixID & " Stage was set to " & GetDescription(CType(VM.SelectedPatchStage, PatchingStages)), AuditEventType.ChangedGroupColor, SelectedApprovalPolicy.approvalID, objDBFrm)
      End If
    End Sub

#End Region


    ''' <summary>
    ''' Setting rows are filtered by hotfix ID and OS, and also by policy ID when _ignoreID is not
    ''' -1. Rows whose approval policy cannot be found are skipped.
    ''' </summary>
    Public Sub BuildApprovalPoliciesCollection()
      ' The queryable is taken from a new unit of work on each build, so it does not reuse the one
      ' read in the constructor.
      _patchApprovalSettingsQueryables = GetUnitOfWork.PatchApprovalSettings.GetAll

      _approvalPolicyCollection = New ObjectModel.ObservableCollection(Of PatchManagerModels.ApprovalGridListItem)
      Dim patchApprovalSettings As List(Of PatchApprovalSetting)
      If _ignoreID = -1 Then
        patchApprovalSettings = _patchApprovalSettingsQueryables.Where(Function(x) x.HotFixID = _hotfixID AndAlso x.OS = _os).ToList
      Else
        patchApprovalSettings = _patchApprovalSettingsQueryables.Where(Function(x) x.HotFixID = _hotfixID AndAlso x.OS = _os AndAlso x.ApprovalPolicyID <> _ignoreID).ToList
      End If
      For Each patchApprovalSetting In patchApprovalSettings
        Dim approvalGrid As New PatchManagerModels.ApprovalGridListItem
        approvalGrid.approvalID = patchApprovalSetting.ApprovalPolicyID
        Dim nAP As ApprovalPolicy = GetUnitOfWork.ApprovalPolicies.GetAll.Where(Function(x) x.ID = approvalGrid.approvalID).FirstOrDefault
        If Not (nAP Is Nothing) Then
          ' A leading asterisk marks policies that require approval. For example, a policy named
          ' Servers with RequiresApproval set shows as "*Servers".
          approvalGrid.ApprovalPolicy = If(nAP.RequiresApproval = True, "*" & nAP.Name, nAP.Name)
          ' The title is looked up by the row's numeric Approval value in
          ' PatchApprovalSettingTitles.
          approvalGrid.PatchSetting = PatchApprovalSettingTitles(patchApprovalSetting.Approval)
          ' A real stage is shown only when the policy requires approval and uses a stage delay.
          ' In every other case the grid shows Production.
          If nAP.RequiresApproval = True AndAlso nAP.StageDelay = True Then
            ' The stage is read again as the first row matching this policy, hotfix and OS,
            ' through a separate unit of work.
            Dim stage = GetUnitOfWork.PatchApprovalSettings.GetAll.Where(Function(x) x.ApprovalPolicyID = nAP.ID AndAlso x.HotFixID = _hotfixID AndAlso x.OS = _os).FirstOrDefault.Stage
            approvalGrid.Stage = CType(stage, PatchingStages).ToString
          Else
            approvalGrid.Stage = PatchingStages.Production.ToString
          End If
          approvalGrid.SetBy = patchApprovalSetting.SetBy
          ' "G" is the general date and long time format of the current culture.
          approvalGrid.SetTime = patchApprovalSetting.SetTime.ToString("G")
          _approvalPolicyCollection.Add(approvalGrid)
        End If
      Next
      ' Items are sorted by their PatchSetting title text, not by the numeric approval value. The
      ' sorted list is then assigned through the property.
      ApprovalPolicyCollection = New ObjectModel.ObservableCollection(Of PatchManagerModels.ApprovalGridListItem)(_approvalPolicyCollection.OrderBy(Function(x) x.PatchSetting).ToList)

    End Sub

#Region " Get Repositories "

    ''' <summary>
    ''' Each call returns a new unit of work from the stored factory. Nothing is cached here.
    ''' </summary>
    Private Function getunitofWork() As IUnitOfWork
      Return _unitOfWorkFactory.CreateUnitOfWork
    End Function
#End Region

  End Class
End Namespace
