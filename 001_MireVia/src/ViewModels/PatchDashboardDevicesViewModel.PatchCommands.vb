' Handlers for the install, uninstall and clear-fail-state patch actions on the currently selected
' device. Each handler needs a selected device and at least one selected patch, shows the overlay
' before its work and hides it in Finally, and returns early on rejection or cancellation. Install
' and uninstall ask for confirmation and then publish one remote command through the messaging
' service. Clear-fail-state sends no remote command: it edits stored hotfix rows through a unit of
' work and then reloads the device's patch data.
Imports EvvaLin.Data.Access.Enums
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Extensions
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Interfaces
Imports MireVia.MessagingService.RemoteCommands
Imports MireVia.MessagingService.RemoteCommands.RemoteCommandMessageEncoder
Imports MireVia.Services
Imports MireVia.ViewModels.PatchDashboard
Imports IxbeDor
Imports IxbeDor.Services
Imports System.ComponentModel
Imports System.Text
Imports System.Windows.Input

Namespace ViewModels
    Partial Public Class PatchDashboardDevicesViewModel
        Inherits ViewModelBase

#Region " Private Properties "

#End Region

#Region "Public Functionality"
        ''' <summary>
        ''' Builds one list of patch GUID strings and one audit line per selected patch, then
        ''' publishes a single command for the whole selection.
        ''' </summary>
        Private Sub InstallPatchAction(ByVal prop As Object)
            If SelectedDevice Is Nothing OrElse SelectedPatches Is Nothing OrElse Not SelectedPatches.Any Then Return

            Try
                _showOverlayAction()

                If SelectedPatches.Where(Function(x) x.IsThirdParty).Any Then
                    ' A third-party selection is refused only when both counts are zero: no
                    ' patching-group row and no computer-level override row for this computer has
                    ' a SoftwarePolicyID other than -1.
                    If GetUnitOfWork().V_PMComputerPatchingGroups.GetAll.Where(Function(x) x.ComputerID = Me.SelectedDevice.ComputerID AndAlso x.SoftwarePolicyID <> -1).Count = 0 AndAlso
                       GetUnitOfWork().V_PMComputerLevelOverrides.GetAll.Where(Function(x) x.ComputerLevelOverride = Me.SelectedDevice.ComputerID AndAlso x.SoftwarePolicyID <> -1).Count = 0 Then

                        ' Returning inside the Try still runs Finally, so the overlay is hidden on
                        ' this path too.
                        DialogService.ShowDialog("This device does not have an Third Party policy applied to it. Can not install third-party patches.", "Error")
                        Return
                    End If
                End If

                ' Any result other than OK, including closing the dialog, ends the action before
                ' anything is built or sent.
                If DialogService.ShowDialog($"Sending 'Install Patch' command with {SelectedPatches.Count} patch(es). Continue?", "Command Confirmation", IDialogService.DialogButtons.OKCancel) <> IDialogService.DialogResult.OK Then
                    Return
                End If

                Dim patchIDs As New List(Of String)
                Dim auditStr As New StringBuilder(5000)

                For Each p In SelectedPatches
                    patchIDs.Add(p.PatchGUID.ToString)
                    ' Third-party patches are labelled with the fixed text "Third Party" in place
                    ' of their KBID, so a third-party patch titled "X" gives the line "Third Party
                    ' - X".
                    auditStr.AppendLine($"{If(p.IsThirdParty, "Third Party", p.KBID)} - {p.Title}")
                Next

                If patchIDs.Any() Then
                    _messagingService.Publish(Of IRemoteCommandMessage)(RemoteCommandMessageEncoder.CreateInstallHotfixCommandRemoteCommandMessage(_selectedDevice.ComputerID, Constants.TargetTypes.Computer, 1, patchIDs, -1))
                    ' The audit entry is written only after Publish returns. If Publish throws, no
                    ' audit entry is made and the Catch shows the exception message instead.
                    g_Audit.AuditAction(auditStr.ToString, 183, _selectedDevice.ComputerID, objdbfrm, "", "", "")
                End If
            Catch ex As Exception
                ' Any exception thrown in the block is shown with its own message.
                DialogService.ShowDialog(ex.Message, "Command Error", IDialogService.DialogButtons.OK)
            Finally
                _hideOverlayAction()
            End Try
        End Sub

        Public ReadOnly Property RemovePatchCommand As ICommand
            Get
                Return _removePatch
            End Get
        End Property

        ''' <summary>
        ''' Uses one unit of work for the policy check and for every hotfix lookup. Third-party
        ''' patches are sent by product key rather than by GUID, and the first patch that cannot be
        ''' resolved stops the whole command.
        ''' </summary>
        Private Sub RemovePatchAction(ByVal prop As Object)
            If SelectedDevice Is Nothing OrElse SelectedPatches Is Nothing OrElse Not SelectedPatches.Any Then Return

            Try
                _showOverlayAction()

                Dim uow As IUnitOfWork = GetUnitOfWork()
                'problem is I'm allowing the user to select multiple kbs to uninstall, but only one software policy
                'How do I handle situations where they select multiple kbs from different software policies?
                If SelectedPatches.Where(Function(x) x.IsThirdParty).Any Then
                    ' Applies the same policy test as the install action. It uses And instead of
                    ' AndAlso, but the outcome for these comparisons is the same.
                    If uow.V_PMComputerPatchingGroups.GetAll.Where(Function(x) x.ComputerID = Me.SelectedDevice.ComputerID And x.SoftwarePolicyID <> -1).Count = 0 AndAlso
                       uow.V_PMComputerLevelOverrides.GetAll.Where(Function(x) x.ComputerLevelOverride = Me.SelectedDevice.ComputerID And x.SoftwarePolicyID <> -1).Count = 0 Then

                        DialogService.ShowDialog("This device does not have an Third Party policy applied to it. Can not uninstall third-party patches.", "Error")
                        Return
                    End If
                End If

                If DialogService.ShowDialog($"Sending 'Uninstall Patch Command' to {SelectedDevice.ComputerName} for {SelectedPatches.Count} patch(es). Continue?", "Command Confirmation", IDialogService.DialogButtons.OKCancel) <> IDialogService.DialogResult.OK Then
                    Return
                End If

                'get patchids
                Dim patchIDs As New List(Of String)
                ' Publishing happens only after this loop, so an abort partway through sends
                ' nothing, even for patches already resolved.
                For Each selPatch In SelectedPatches
                    Dim patchID As String = String.Empty
                    ' For a third-party patch, finds the HotfixData row whose HotFixID matches the
                    ' GUID text and takes its LTProductKey. When no row exists, the member access
                    ' on Nothing throws, the empty Catch absorbs it, and patchID stays empty.
                    If selPatch.IsThirdParty Then
                        'get hotfixdata
                        Try
                            'if select patch is thirdparty, it doesn't have a hotfix entry
                            '(e.g., kb null); will the mobile app pass the patchguid 
                            patchID = uow.HotfixData.GetAll.Where(Function(x) x.HotFixID = selPatch.PatchGUID.ToString).FirstOrDefault.LTProductKey.ToString
                        Catch
                        End Try
                    Else
                        patchID = selPatch.PatchGUID.ToString
                    End If

                    ' An empty ID ends the action with an error naming that patch's title.
                    If String.IsNullOrEmpty(patchID) Then
                        DialogService.ShowDialog($"No patch data was found for '{selPatch.Title}'. Can not uninstall third-party patches.", "Error")
                        Return
                    End If

                    patchIDs.Add(patchID)
                Next

                If patchIDs.Any() Then
                    ' Uses the same encoder as install, but passes 0 as the third argument where
                    ' install passes 1.
                    _messagingService.Publish(Of IRemoteCommandMessage)(RemoteCommandMessageEncoder.CreateInstallHotfixCommandRemoteCommandMessage(SelectedDevice.ComputerID, Constants.TargetTypes.Computer, 0, patchIDs, -1))
                End If
            Catch
                ' Every exception raised in the Try reaches this handler and shows this fixed
                ' text. The exception's own message is not displayed.
                DialogService.ShowDialog("Insufficient Permissions", "Command Error", IDialogService.DialogButtons.OK)
            Finally
                _hideOverlayAction()
            End Try
        End Sub

        Public ReadOnly Property ClearFailStateCommand As ICommand
            Get
                Return _clearFailState
            End Get
        End Property

        ''' <summary>
        ''' Resolves each patch ID the same way as the uninstall action. It resets Failed to 0 on
        ''' the matching stored hotfix rows, and commits and refreshes only if at least one row
        ''' changed. There is no Catch, so exceptions propagate after Finally hides the overlay.
        ''' </summary>
        Private Sub ClearFailStateAction(ByVal prop As Object)
            If SelectedDevice Is Nothing OrElse SelectedPatches Is Nothing OrElse Not SelectedPatches.Any Then Return

            Try
                _showOverlayAction()

                If DialogService.ShowDialog($"Sending 'Clear Fail State' command for {SelectedPatches.Count} patch(es). Continue?", "Command Confirmation", IDialogService.DialogButtons.OKCancel) <> IDialogService.DialogResult.OK Then
                    Return
                End If

                Dim fullRefresh As Boolean = False
                Dim uow As IUnitOfWork = GetUnitOfWork()

                For Each selPatch In SelectedPatches
                    Dim patchID As String = String.Empty
                    If selPatch.IsThirdParty Then
                        'get hotfixdata
                        Try
                            'if select patch is thirdparty, it doesn't have a hotfix entry
                            '(e.g., kb null); will the mobile app pass the patchguid 
                            patchID = uow.HotfixData.GetAll.Where(Function(x) x.HotFixID = selPatch.PatchGUID.ToString).FirstOrDefault.LTProductKey.ToString
                        Catch
                        End Try
                    Else
                        patchID = selPatch.PatchGUID.ToString
                    End If

                    ' Looks up the row for this computer and patch ID that has a nonzero Failed
                    ' value. If more than one such row exists, only the first is reset. An
                    ' unresolved third-party ID is an empty string and is used in the lookup as it
                    ' is.
                    Dim patchStatus As Hotfix = uow.Hotfixes.GetAll.Where(Function(x) x.ComputerID = Me._selectedDevice.ComputerID AndAlso x.HotFixID = patchID AndAlso x.Failed <> 0).FirstOrDefault
                    If patchStatus IsNot Nothing Then
                        ' For example, with three patches selected and only one marked failed, one
                        ' row is updated and the commit and refresh still run. With none marked
                        ' failed, neither runs.
                        fullRefresh = True
                        patchStatus.Failed = 0
                        uow.Hotfixes.Update(patchStatus)
                    End If
                Next

                If fullRefresh Then
                    ' All the updates from the loop are committed together in a single call,
                    ' before the refresh is requested.
                    uow.CommitChanges(False)
                    RefreshDevicePatchDataAction(Nothing)
                End If
            Finally
                _hideOverlayAction()
            End Try
        End Sub

        Public ReadOnly Property OpenComputerScreenCommand As ICommand
            Get
                Return _openComputerScreen
            End Get
        End Property

#End Region

    End Class
End Namespace
