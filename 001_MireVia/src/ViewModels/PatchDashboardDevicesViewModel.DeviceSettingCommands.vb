' Backs the device pane of the patch dashboard. It opens the computer window on a row
' double-click, changes the patching stage of the selected devices, sets the approval of the
' selected patches on the current device, and fills or clears the detail fields.
' LoadDeviceInfoAction sets _selectedDevice, which the stage and approval actions then read. Every
' modal and error dialog is wrapped between _showOverlayAction and _hideOverlayAction, so the
' overlay is hidden again once the dialog closes.
Imports DevExpress.Xpf.Charts
Imports System.Collections.ObjectModel
Imports System.Data
Imports EvvaLin.Common
Imports EvvaLinCommon
Imports IxbeDor
Imports IxbeDor.Services
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.ViewModels
Imports System.Windows
Imports System.Windows.Input
Imports EvvaLin.Data.Access
Imports System.Data.Entity
Imports DevExpress.Mvvm.UI.Native
Imports EvvaLin.Controls.PatchManagement
Imports DevExpress.Xpf.Grid
Imports EvvaLin.DataAccess
Imports EvvaLin.Data.Access.MetaData
Imports EvvaLin.Data.Access.Repositories
Imports EvvaLin.ApiClient
Imports System.Web.Script.Serialization
Imports EvvaLin.Data.Access.Models.EnumModels
Imports EvvaLin.Data.Access.Interfaces
Imports MireVia.PatchManagerModels
Imports MireVia.PatchManagerModels.SummaryPanels
Imports IxbeDor.Classes.Constants
Imports MireVia.EvvaLinConnection

Namespace ViewModels
    Partial Public Class PatchDashboardDevicesViewModel
        Inherits ViewModelBase

#Region "Properties"

#End Region

#Region "Open Computer Screen"
        Private Sub OpenComputerScreenAction(prop As Object)

            Try
                ' Only a left-button double-click opens the screen. An argument that is not
                ' RowDoubleClickEventArgs makes TryCast return Nothing, and the property access
                ' then ends in the Catch below.
                If (TryCast(prop, RowDoubleClickEventArgs).ChangedButton = MouseButton.Left) Then
                    If Not SelectedDevices Is Nothing Then
                        ' All selected devices' IDs go in one call, so a multi-row selection is
                        ' handed over together.
                        Dim ListOfComputerIDs As List(Of Integer) = (From x In SelectedDevices Select x.ComputerID).ToList
                        objFrmMain.OpenWindow_NewComputerScreen(ListOfComputerIDs, False, Nothing, Nothing, Nothing)
                    End If
                End If
            Catch ex As Exception
                _showOverlayAction.Invoke()
                DialogService.ShowDialog("Error opening computer screen", "Error", IDialogService.DialogButtons.OK, Nothing)
                _hideOverlayAction.Invoke()
            End Try

        End Sub
#End Region

#Region "Change Device Patch Stage"

        Public ReadOnly Property ChangeComputerStageCommand As ICommand
            Get
                Return _changeComputerStage
            End Get
        End Property
        Private Sub ChangeComputerStageAction(prop As Object)
            If Not _selectedDevice Is Nothing Then
                ' The device's current stage from its ComputerPatchingStats row is passed to the
                ' modal as its starting value.
                Dim viewModel As New SelectPatchStageModalViewModel(GetUnitOfWork().ComputerPatchingStats.GetAll().Where(Function(x) x.ComputerID = _selectedDevice.ComputerID).FirstOrDefault().Stage, False)
                Dim modal As New SelectPatchStageModal(viewModel)
                _showOverlayAction.Invoke()
                modal.ShowDialog()
                _hideOverlayAction.Invoke()

                ' Nothing is written unless the dialog was confirmed and a stage other than -1 was
                ' chosen.
                If viewModel.DialogResult Then
                    If viewModel.SelectedPatchStage <> -1 Then
                        Dim SqlToRun As String = "UPDATE ComputerPatchingStats SET Stage = {0} WHERE ComputerID IN ({1});"
                        Dim lstOfComputerIDs As IList(Of String)
                        ' With one device selected, _selectedDevice supplies the ID; otherwise
                        ' every selected device is included. For example, IDs 12 and 15 with stage
                        ' 3 give "UPDATE ComputerPatchingStats SET Stage = 3 WHERE ComputerID IN
                        ' (12,15);".
                        If _selectedDevices.Count = 1 Then
                            lstOfComputerIDs = New List(Of String)
                            lstOfComputerIDs.Add(_selectedDevice.ComputerID.ToString)
                        Else
                            lstOfComputerIDs = (From d In _selectedDevices Select id = d.ComputerID.ToString).ToList
                        End If
                        SqlToRun = String.Format(SqlToRun, viewModel.SelectedPatchStage, String.Join(",", lstOfComputerIDs))
                        ' The update runs on its own connection built from objConfig, outside the
                        ' unit of work, and the connection is disposed after the single statement.
                        Using DBConn As IEvvaLinConnection = New EvvaLinConnectionFactory().CreateConnection(objConfig)
                            DBConn.ExecuteNonQuery(SqlToRun)
                        End Using
                        ' The stage label shown always reflects the chosen value, even when
                        ' several devices were updated.
                        DetailStage = modEnums.GetDescription(CType(viewModel.SelectedPatchStage, modEnums.PatchingStages))
                    End If
                End If
            End If
        End Sub
#End Region

#Region "Change Set Patch Setting"

        Public ReadOnly Property ChangeSetPatchSettingCommand As ICommand
            Get
                Return _changeSetPatchSetting
            End Get
        End Property
        Private Sub ChangeSetPatchSettingAction(prop As Object)
            Dim viewModel As New SelectPatchSettingModalViewModel
            Dim modal As New SelectPatchSettingModal(viewModel)
            _showOverlayAction.Invoke()
            modal.ShowDialog()
            _hideOverlayAction.Invoke()
            If viewModel.DialogResult Then
                ' Snapshot taken because SelectedPatches is cleared and rebuilt after the refresh
                ' below.
                Dim _patchList = SelectedPatches.ToList()
                Dim unitOfWork As IUnitOfWork = GetUnitOfWork()
                For Each patch In SelectedPatches
                    ' Looks up the current device's Hotfix row whose HotFixID equals the patch
                    ' GUID as a string. Patches with no row are skipped silently.
                    Dim hotfix As Models.Hotfix = unitOfWork.Hotfixes.GetAll().Where(Function(x) x.ComputerID = _selectedDevice.ComputerID And x.HotFixID = patch.PatchGUID.ToString()).FirstOrDefault()
                    If Not hotfix Is Nothing Then
                        hotfix.Approved = viewModel.SelectedPatchSetting
                        unitOfWork.Hotfixes.Update(hotfix)
                    End If
                Next
                ' All approvals are committed together after the loop, so the refresh sees every
                ' change at once.
                unitOfWork.CommitChanges(False)
                RefreshDevicePatchDataAction(Nothing)
                SelectedPatches.Clear()
                For Each patch In _patchList
                    ' Re-selects each patch by matching PatchGUID in the reloaded collection. If
                    ' no match is found, FirstOrDefault adds Nothing.
                    SelectedPatches.Add(DevicePatchesCollection.FirstOrDefault(Function(x) x.PatchGUID.Equals(patch.PatchGUID)))
                    ' SelectedPatchSetting also serves as an index into PolicyCollection for the
                    ' audit text. ElementAtOrDefault gives the default value instead of throwing
                    ' when the index is out of range.
                    g_Audit.AuditAction("Patch " + patch.Title + " Approval was set to " + viewModel.PolicyCollection.ElementAtOrDefault(viewModel.SelectedPatchSetting), 171, _selectedDevice.ComputerID, objdbfrm, "", "", "")
                Next
            End If
        End Sub
#End Region

#Region "Load Device Info And Completed Patches"
        Public ReadOnly Property LoadDeviceInfoCommand As ICommand
            Get
                Return _loadDeviceInfo
            End Get
        End Property
        Private Sub LoadDeviceInfoAction(prop As Object)
            Try
                If SelectedDevices.Count = 1 Then
                    ' Returns early if the same single device is already loaded, so reselecting it
                    ' does not reload the pane.
                    If Not _selectedDevice Is Nothing AndAlso _selectedDevice.ComputerID = SelectedDevices(0).ComputerID Then Return
                    _selectedDevice = SelectedDevices(0)
                    DetailTitle = _selectedDevice.ComputerName
                    DetailOS = _selectedDevice.OS
                    DetailWUA = GetUnitOfWork().ComputerPatchingStats.GetAll().Where(Function(x) x.ComputerID = _selectedDevice.ComputerID).FirstOrDefault().WUAVersion
                    ' Stage is projected before FirstOrDefault, so a device without a stats row
                    ' yields the type's default value instead of dereferencing Nothing.
                    DetailStage = modEnums.GetDescription(CType(GetUnitOfWork().ComputerPatchingStats.GetAll().Where(Function(x) x.ComputerID = _selectedDevice.ComputerID).Select(Function(y) y.Stage).FirstOrDefault(), modEnums.PatchingStages))
                    ' Level 32 reads "Current Branch For Business" and any other value reads
                    ' "Current Branch". Level 0 hides the branch entry, so 16 shows "Current
                    ' Branch".
                    DetailBranch = If(_selectedDevice.BranchReadinessLevel = 32, "Current Branch For Business", "Current Branch")
                    DetailBranchVisibility = If(_selectedDevice.BranchReadinessLevel = 0, Visibility.Collapsed, Visibility.Visible)
                    DetailVersion = _selectedDevice.ReleaseID
                    ' A ReleaseID of 0 hides the version entry.
                    DetailVersionVisibility = If(_selectedDevice.ReleaseID = 0, Visibility.Collapsed, Visibility.Visible)
                    ' Runs after _selectedDevice and the detail fields are set, since both calls
                    ' follow the device switch.
                    DetermineInventoryAge()
                    LoadSelectedPage()
                Else
                    ' With zero or several devices selected, the details are reset, and each grid
                    ' collection is replaced by a new empty instance rather than cleared.
                    DetailTitle = "Patch"
                    DetailOS = ""
                    DetailWUA = ""
                    DetailWindow = ""
                    DetailInventory = ""
                    DetailBranch = ""
                    DetailBranchVisibility = Visibility.Collapsed
                    DetailVersion = 0
                    DetailVersionVisibility = Visibility.Collapsed
                    DevicePatchesCollection = New ObservableCollection(Of PMDevicePatchSummaryViewModel)
                    _patchJobInfoViewModel.PatchJobCollection = New ObservableCollection(Of String)
                    DeviceWULCollection = New ObservableCollection(Of DeviceWULGridListItem)
                    DeviceGroupsCollection = New ObservableCollection(Of DeviceGroupGridListItem)
                End If
            Catch ex As Exception
                ' Failures here are only logged, with no dialog, so the pane may keep partly
                ' updated values.
                LogEvent("Error loading device info: " + ex.Message)
            End Try
        End Sub

#End Region

#Region "change Policy"

        ''' <summary>
        ''' Exposes the stored policy-change command for binding, in the same way as the other
        ''' command properties here.
        ''' </summary>
        Public ReadOnly Property ChangePolicyCommand As ICommand
            Get
                Return _changePolicy
            End Get
        End Property

#End Region

    End Class

End Namespace
