' Lets the user replace a device's local-override patch policies from the devices dashboard.
' ChangePolicyAction uses its argument to pick one of four policy kinds: Microsoft update,
' third-party update, reboot or approval. For the chosen kind it opens a modal selection dialog
' behind an overlay and writes the choice into the override rows keyed by the last device group.
' It then audits against _selectedDevice, commits and refreshes the group data. For approvals it
' adds and deletes rows to match the new selection, then sends a background request to a local
' service to reset automatic approval state.
Imports EvvaLin.ITrackerLibrary.Model
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.ViewModels
Imports MireVia.PatchManagerModels
Imports EvvaLin.Data.Access.Services
Imports EvvaLin.Repositories
Imports IxbeDor
Imports EvvaLin.Data.Access
Imports IxbeDor.Framework
Imports IxbeDor.MVVM
Imports IxbeDor.Services
Imports Automate.Presentation.Framework
Imports System.Net
Imports EvvaLin.Framework.Common.StateModel.Interfaces
Imports EvvaLin.Framework.Common.StateModel

Namespace ViewModels
Partial Public Class PatchDashboardDevicesViewModel
    Inherits IxbeDor.ViewModelBase

#Region "Members"
    ''' <summary>
    ''' prop is converted with CInt, so only the values 0 to 3 reach a branch; any other number
    ''' leaves everything untouched.
    ''' </summary>
    Private Sub ChangePolicyAction(prop As Object)
        ' In every branch, this group's ComputerLevelOverride is the key used to find the override
        ' rows, and its current policy IDs preselect the dialog; Last() throws if the collection
        ' is empty.
        Dim lastDevGroup = DeviceGroupsCollection.Last()
        Select Case CInt(prop)
            Case 0
                ' The list holds only policies with IsThirdParty False, sorted by name, and the
                ' group's InstallPolicyID is passed as the current selection.
                Dim vm = New SelectSinglePolicyModalViewModel("Microsoft Update Policy", (From x In GetUnitOfWork().InstallSoftwarePolicies.GetAll() Where x.IsThirdParty = False Order By x.Name).ToList(), lastDevGroup.InstallPolicyID)
                Dim m = New SelectSinglePolicyModal(vm)
                ' ShowDialog blocks, so the overlay stays up for exactly as long as the modal is
                ' open.
                _showOverlayAction.Invoke()
                m.ShowDialog()
                _hideOverlayAction.Invoke()
                ' Nothing is written unless the user confirmed the dialog and there was at least
                ' one policy to choose from.
                If vm.DialogResult AndAlso vm.PolicyCollection.Count > 0 Then
                    Dim unit As IUnitOfWork = GetUnitOfWork()
                    ' The code relies on one PatchGroupPolicy row already existing for this
                    ' override key and updates that row in place.
                    Dim localOverride As PatchGroupPolicy = ((From x In unit.PatchGroupPolicies.GetAll() Where x.ComputerLevelOverride = lastDevGroup.ComputerLevelOverride)).FirstOrDefault()
                    ' -1 is the value stored and audited as "Not Set" (event 176).
                    If (vm.PolicyID = -1) Then
                        localOverride.InstallPolicy = -1
                        g_Audit.AuditAction("Microsoft Update Policy Local Override for " & _selectedDevice.ComputerName & " set to Not Set", 176, _selectedDevice.ComputerID, objdbfrm)
                    Else
                        ' The chosen ID is read back from InstallSoftwarePolicies rather than
                        ' copied from the dialog, and the audit text fetches the policy's Name the
                        ' same way.
                        localOverride.InstallPolicy = ((From x In GetUnitOfWork().InstallSoftwarePolicies.GetAll() Where x.ID = vm.PolicyID Select x.ID)).FirstOrDefault()
                        g_Audit.AuditAction("Microsoft Update Policy Local Override for " & _selectedDevice.ComputerName & " set to " & ((From x In GetUnitOfWork().InstallSoftwarePolicies.GetAll() Where x.ID = vm.PolicyID)).FirstOrDefault().Name, 176, _selectedDevice.ComputerID, objdbfrm)
                    End If
                    ' Update marks the row, CommitChanges persists it, and the refresh reloads
                    ' DeviceGroupsCollection so the dashboard shows the new value.
                    unit.PatchGroupPolicies.Update(localOverride)
                    unit.CommitChanges(False)
                    RefreshDeviceGroupDataAction(Nothing)
                End If
                Exit Select
            Case 1
                ' Same flow as the Microsoft branch, but the list keeps only third-party policies,
                ' the group's SoftwarePolicyID preselects, and the audit event is 177.
                Dim vm = New SelectSinglePolicyModalViewModel("Third Party Update Policy", (From x In GetUnitOfWork().InstallSoftwarePolicies.GetAll() Where x.IsThirdParty = True Order By x.Name).ToList(), lastDevGroup.SoftwarePolicyID)
                Dim m = New SelectSinglePolicyModal(vm)
                _showOverlayAction.Invoke()
                m.ShowDialog()
                _hideOverlayAction.Invoke()
                If vm.DialogResult AndAlso vm.PolicyCollection.Count > 0 Then
                    Dim unit As IUnitOfWork = GetUnitOfWork()
                    Dim localOverride As PatchGroupPolicy = ((From x In unit.PatchGroupPolicies.GetAll() Where x.ComputerLevelOverride = lastDevGroup.ComputerLevelOverride)).FirstOrDefault()
                    If (vm.PolicyID = -1) Then
                        localOverride.SoftwarePolicy = -1
                        g_Audit.AuditAction("Third Party Local Override for " & _selectedDevice.ComputerName & " set to Not Set", 177, _selectedDevice.ComputerID, objdbfrm)
                    Else
                        localOverride.SoftwarePolicy = ((From x In GetUnitOfWork().InstallSoftwarePolicies.GetAll() Where x.ID = vm.PolicyID Select x.ID)).FirstOrDefault()
                        g_Audit.AuditAction("Third Party Policy Local Override for " & _selectedDevice.ComputerName & " set to " & ((From x In GetUnitOfWork().InstallSoftwarePolicies.GetAll() Where x.ID = vm.PolicyID)).FirstOrDefault().Name, 177, _selectedDevice.ComputerID, objdbfrm)
                    End If
                    unit.PatchGroupPolicies.Update(localOverride)
                    unit.CommitChanges(False)
                    RefreshDeviceGroupDataAction(Nothing)
                End If
                Exit Select
            Case 2
                ' Same flow again over every reboot policy, preselecting RebootPolicyID and
                ' auditing with event 178.
                Dim vm = New SelectSinglePolicyModalViewModel("Reboot Policy", (From x In GetUnitOfWork().RebootPolicies.GetAll() Order By x.Name).ToList(), lastDevGroup.RebootPolicyID)
                Dim m = New SelectSinglePolicyModal(vm)
                _showOverlayAction.Invoke()
                m.ShowDialog()
                _hideOverlayAction.Invoke()
                If vm.DialogResult AndAlso vm.PolicyCollection.Count > 0 Then
                    Dim unit As IUnitOfWork = GetUnitOfWork()
                    Dim localOverride As PatchGroupPolicy = ((From x In unit.PatchGroupPolicies.GetAll() Where x.ComputerLevelOverride = lastDevGroup.ComputerLevelOverride)).FirstOrDefault()
                    If (vm.PolicyID = -1) Then
                        localOverride.RebootPolicy = -1
                        g_Audit.AuditAction("Reboot Policy Local Override for " & _selectedDevice.ComputerName & " set to Not Set", 178, _selectedDevice.ComputerID, objdbfrm)
                    Else
                        localOverride.RebootPolicy = ((From x In GetUnitOfWork().RebootPolicies.GetAll() Where x.ID = vm.PolicyID Select x.ID)).FirstOrDefault()
                        g_Audit.AuditAction("Reboot Policy Local Override for " & _selectedDevice.ComputerName & " set to " & ((From x In GetUnitOfWork().RebootPolicies.GetAll() Where x.ID = vm.PolicyID)).FirstOrDefault().Name, 178, _selectedDevice.ComputerID, objdbfrm)
                    End If
                    unit.PatchGroupPolicies.Update(localOverride)
                    unit.CommitChanges(False)
                    RefreshDeviceGroupDataAction(Nothing)
                End If
            Case 3
                ' Approval policies allow several choices, and the preselected set is the
                ' ApprovalPolicyIDs already stored for this override key.
                Dim vm = New SelectMultiplePolicyModalViewModel("Approval Policy",
                                                                (From x In GetUnitOfWork().ApprovalPolicies.GetAll() Order By x.Name).ToList(),
                                                                        (From x In GetUnitOfWork().PatchGroupApprovalPolicies.GetAll() Where x.ComputerLevelOverride = lastDevGroup.ComputerLevelOverride).ToList().Select(Function(y) y.ApprovalPolicyID).ToList()
                    )
                Dim m = New SelectMultiplePolicyModal(vm)
                _showOverlayAction.Invoke()
                m.ShowDialog()
                _hideOverlayAction.Invoke()
                ' No count check is made here, so confirming with nothing ticked deletes every
                ' approval override for the device.
                If vm.DialogResult Then
                    Dim unit = GetUnitOfWork()
                    ' The stored rows are reloaded after the dialog closes, so the comparison
                    ' below runs against what is in the store now.
                    Dim localOverrides =
                        (From x In unit.PatchGroupApprovalPolicies.GetAll() Where x.ComputerLevelOverride = lastDevGroup.ComputerLevelOverride).
                        ToList()

                    ' These IDs are captured before any deletes, so the add loop compares against
                    ' the original stored set.
                    Dim localOverrideIDs =
                        localOverrides.Select(Function(x) x.ApprovalPolicyID).
                        ToList()

                    ' Example: stored {3, 5} and selected {5, 7} give a delete of 3 (audit 180),
                    ' leave 5 alone, and add 7 (audit 179).
                    Dim selectedIDs = vm.SelectedPolicies.Select(Function(x) x.ID).ToList()

                    ' Remove any approval policies that are no longer applied

                    For Each localOverride As PatchGroupApprovalPolicy In localOverrides
                        If selectedIDs.Contains(localOverride.ApprovalPolicyID) Then
                            Continue For
                        End If
                        unit.PatchGroupApprovalPolicies.Delete(localOverride)
                        g_Audit.AuditAction("Approval Policy Local Override for " & _selectedDevice.ComputerName & " had " & localOverride.PolicyName & " removed", 180, _selectedDevice.ComputerID, objdbfrm)
                    Next

                    ' Add any new policies 

                    Dim computerName = "Local Override - " & (From x In GetUnitOfWork().Computers.GetAll() Where x.ComputerID = _selectedDevice.ComputerID).FirstOrDefault().Name

                    ' Selected policies whose ID is already stored are skipped, so no duplicate
                    ' row is created.
                    For Each localOverride As CheckListItem In vm.SelectedPolicies

                        If localOverrideIDs.Contains(localOverride.ID) Then
                            Continue For
                        End If
                        ' The new row takes its group ID and override key from the last group, is
                        ' named after the computer with a "Local Override - " prefix, records the
                        ' current user and local time, and drops leading asterisks from the policy
                        ' name.
                        Dim newGroupApprovalPolicy As PatchGroupApprovalPolicy = New PatchGroupApprovalPolicy() With
                        {
                            .GroupID = lastDevGroup.GroupID,
                            .GroupName = computerName,
                            .ApprovalPolicyID = localOverride.ID,
                            .PolicyName = localOverride.Name.TrimStart("*"c),
                            .SetBy = g_Permissions.User.Name,
                            .SetTime = (DateTime.Now),
                            .ComputerLevelOverride = lastDevGroup.ComputerLevelOverride
                        }
                        unit.PatchGroupApprovalPolicies.Add(newGroupApprovalPolicy)
                        g_Audit.AuditAction("Approval Policy Local Override for " & _selectedDevice.ComputerName & " had " & newGroupApprovalPolicy.PolicyName & " applied", 179, _selectedDevice.ComputerID, objdbfrm)
                    Next
                    ' One commit saves all the deletes and adds together.
                    unit.CommitChanges(False)
                    RefreshDeviceGroupDataAction(Nothing)

                    ' The request runs on a background task and is not awaited, so the notice
                    ' below appears without waiting for it.
                    Task.Run(Sub()
                                 ' The target is the local service on LTServiceBroker.ServicePort,
                                 ' and the device's ComputerID is passed in the query string.
                                 Dim uriString As String = String.Format("http://localhost:{0}/ResetAutoApprovalState.html?cid={1}", LTServiceBroker.ServicePort, _selectedDevice.ComputerID)
                                 Dim getRequest As HttpWebRequest = WebRequest.Create(uriString)
                                 getRequest.Method = "GET"
                                 ' The request gives up after 1000 ms and uses the current Windows
                                 ' credentials.
                                 getRequest.Timeout = 1000
                                 getRequest.Credentials = CredentialCache.DefaultCredentials

                                 Try
                                     ' Closing the response releases the connection; any error,
                                     ' including a timeout, is caught and ignored, so failure is
                                     ' silent.
                                     getRequest.GetResponse().Close()
                                 Catch ex As Exception
                                 End Try
                             End Sub)

                    ' This notice is shown whether or not the background request succeeded.
                    DialogService.ShowDialog("This will reset automatic approvals on the affected device. Please wait 60 seconds for changes to take effect.", "Notice")
                End If
        End Select
    End Sub

#End Region

End Class
End Namespace
