' Backs a modal listing the patch jobs for one hotfix on one device. The constructor filters
' patching history to rows for the device whose patches contain the hotfix, fetches matching patch
' jobs from modPatch, and hands both to the panel view model exposed as PJIVM, which builds the
' displayed collection. Cancel closes the modal through CloseAction, which the host must assign
' first.
Imports System.Linq.Expressions
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Services

Namespace ViewModels
    Public Class PatchJobModalViewModel
        Inherits ViewModelBase

        Private _unitOfWorkFactory As IUnitOfWorkFactory

        Private _hotfixID As String
        Private _deviceID As Integer

        Private _hotfixHistoryQueryable As IQueryable(Of HotfixHistory)
        Private _hotfixDataQueryable As IQueryable(Of HotfixData)
        Private _newHotfixHistory As List(Of PatchJob)

        Private _patchJobInfoViewModel As PatchJobInfoPanelViewModel
        Public Property PJIVM As PatchJobInfoPanelViewModel
            Get
                Return _patchJobInfoViewModel
            End Get
            Set(value As PatchJobInfoPanelViewModel)
                ' The name passed must match the property name, or bindings to PJIVM won't
                ' refresh.
                SetProperty(_patchJobInfoViewModel, value, "PJIVM")
            End Set
        End Property

        Public Property DialogService As IDialogService = New DialogService()

        Public Sub New(ByRef UnitOfWorkFactory As IUnitOfWorkFactory, hotfixID As String, deviceID As Integer)
            _unitOfWorkFactory = UnitOfWorkFactory

            _patchJobInfoViewModel = New PatchJobInfoPanelViewModel(UnitOfWorkFactory)

            _hotfixID = hotfixID
            _deviceID = deviceID

            ' Each GetUnitOfWork call creates a new unit of work, so these two queryables come
            ' from separate units.
            _hotfixDataQueryable = GetUnitOfWork().HotfixData.GetAll()
            _hotfixHistoryQueryable = GetUnitOfWork().PatchingHistory.GetAll()

            ' Both filters are deferred and combine as an AND, and they read the fields assigned
            ' above.
            _hotfixHistoryQueryable = _hotfixHistoryQueryable.Where(Function(y) y.ComputerId = _deviceID)
            _hotfixHistoryQueryable = _hotfixHistoryQueryable.Where(Function(x) x.Patches.Contains(_hotfixID))

            _newHotfixHistory = modPatch.GetAllPatchJobsWithPatch(deviceID, _hotfixID)

            ' ToList runs the history query now, so the panel holds a snapshot from when the modal
            ' opened.
            _patchJobInfoViewModel.BuildPatchJobCollection(deviceID, _hotfixHistoryQueryable.ToList(), Nothing, False, _newHotfixHistory)

        End Sub

        Private _cancel As New RelayCommand(AddressOf CancelAction)

        Public ReadOnly Property CancelCommand As System.Windows.Input.ICommand
            Get
                Return _cancel
            End Get
        End Property

        Public Property CloseAction As Action

        Private Sub CancelAction(ByVal prop As Object)
            ' This is CloseAction's backing field, so invoking it while CloseAction is unset
            ' throws.
            _closeAction.Invoke()
        End Sub

        Private Function GetUnitOfWork() As IUnitOfWork
            Return _unitOfWorkFactory.CreateUnitOfWork()
        End Function


    End Class

End Namespace
