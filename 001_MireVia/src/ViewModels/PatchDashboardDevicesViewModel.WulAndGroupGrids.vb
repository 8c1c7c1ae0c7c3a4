' Loads two grids for the selected device: its Windows Update event log entries, and the patching
' groups that apply to it plus a per-computer local override row. Both builders read through
' GetUnitOfWork and filter on the selected device's ComputerID. Each fills a new
' ObservableCollection, assigns it to a collection property in one step, and then stores the
' computer ID in a _lastLoaded field. The group builder creates the override record when none
' exists and derives the effective install, reboot, software and approval policies from the rows.
' Errors are logged and shown through the dialog service, not rethrown.
Imports System.Collections.ObjectModel
Imports System.Data.SqlClient
Imports DevExpress.Mvvm
Imports EvvaLin.Business
Imports EvvaLin.Common
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Extensions
Imports IxbeDor
Imports IxbeDor.Services
Imports MireVia.modPatch
Imports MireVia.PatchManagerModels

Namespace ViewModels

    Partial Public Class PatchDashboardDevicesViewModel
        Inherits ViewModelBase

        Private Sub BuildDeviceWULCollection()
            Try
                ' The filter uses And rather than AndAlso, so both comparisons run for every row;
                ' ToList materializes the matches before the loop.
                Dim _logs = GetUnitOfWork.EventLogs.GetAll().Where(Function(x) x.ComputerId = _selectedDevice.ComputerID And x.LogName = "Windows Update").ToList
                Dim itemsToAdd As New ObservableCollection(Of DeviceWULGridListItem)
                Dim newItem As DeviceWULGridListItem
                For Each item In _logs
                    newItem = New DeviceWULGridListItem
                    newItem.EventType = item.EventType
                    newItem.DateCreated = item.TimeGen.DateTime
                    newItem.Source = item.EventSource
                    newItem.EventID = item.EventId.ToString
                    newItem.Message = item.Message
                    itemsToAdd.Add(newItem)
                Next
                ' The collection is filled first and assigned once, so the property changes a
                ' single time rather than once per added row.
                DeviceWULCollection = itemsToAdd
                ' Set only after the collection is assigned, so an exception leaves the previous
                ' ID in place.
                _lastLoadedWULID = SelectedDevice.ComputerID
            Catch ex As Exception
                LogExceptionAndShowMessage("Loading windows update logs", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
        End Sub

        Private Sub BuildDeviceGroupCollection()
            Try
                ' The rows are ordered by descending Priority for display; the effective policies
                ' below use a separate ascending sort.
                Dim _patchingGroups = GetUnitOfWork.V_PMComputerPatchingGroups.GetAll.Where(Function(x) x.ComputerID = _selectedDevice.ComputerID).OrderByDescending(Function(x) x.Priority).ToList()
                Dim itemsToAdd As New ObservableCollection(Of DeviceGroupGridListItem)

                Dim newItem As DeviceGroupGridListItem

                For Each item In _patchingGroups
                    newItem = New DeviceGroupGridListItem
                    newItem.computerID = item.ComputerID
                    newItem.GroupID = item.GroupID
                    newItem.InstallPolicyID = item.InstallPolicyID
                    newItem.SoftwarePolicyID = item.SoftwarePolicyID
                    newItem.RebootPolicyID = item.RebootPolicyID
                    newItem.Priority = item.Priority
                    newItem.ApprovalPolicyCount = item.ApprovalPolicies
                    newItem.Group = item.GroupName
                    ' Policies inherited from groups are marked not editable; only the override
                    ' row allows edits.
                    newItem.InstallPolicy = New PolicyItem With {.PolicyName = item.InstallPolicy, .CanBeEdited = False}
                    newItem.RebootPolicy = New PolicyItem With {.PolicyName = item.RebootPolicy, .CanBeEdited = False}
                    ' ApprovalPolicies is a count, so its number is shown as the policy name.
                    newItem.ApprovalPolicies = New PolicyItem With {.PolicyName = item.ApprovalPolicies.ToString, .CanBeEdited = False}
                    If SoftwareEnabled Then
                        newItem.SoftwarePolicy = New PolicyItem With {.PolicyName = item.SoftwarePolicy, .CanBeEdited = False}
                    Else
                        ' With software disabled, a "-" placeholder replaces the group's software
                        ' policy name.
                        newItem.SoftwarePolicy = New PolicyItem With {.PolicyName = "-", .CanBeEdited = False}
                    End If
                    itemsToAdd.Add(newItem)
                Next

                ' The computer-level override is the view row whose ComputerLevelOverride equals
                ' this computer's ID.
                Dim _level5Override = GetUnitOfWork.V_PMComputerLevelOverrides.GetAll.FirstOrDefault(Function(x) x.ComputerLevelOverride = _selectedDevice.ComputerID)

                If _level5Override Is Nothing Then
                    With GetUnitOfWork()
                        ' A new override gets GroupID, Priority and every policy ID set to -1. The
                        ' effective-policy queries skip -1 as "not set". If no Computers row
                        ' matches, reading .Name throws and the outer handler reports it.
                        .PatchGroupPolicies.Add(New EvvaLin.Data.Access.Models.PatchGroupPolicy With {.GroupID = -1, .GroupName = "Local Override - " & GetUnitOfWork.Computers.GetAll.FirstOrDefault(Function(x) x.ComputerID = _selectedDevice.ComputerID).Name, .Priority = -1, .Membership = 0, .InstallPolicy = -1, .SoftwarePolicy = -1, .RebootPolicy = -1, .ComputerLevelOverride = _selectedDevice.ComputerID})
                        .CommitChanges(False)
                    End With
                    ' The view is queried again after the commit to pick up the new row.
                    _level5Override = GetUnitOfWork.V_PMComputerLevelOverrides.GetAll.FirstOrDefault(Function(x) x.ComputerLevelOverride = _selectedDevice.ComputerID)
                End If

                ' This is checked again because the view can still return nothing after the
                ' insert.
                If _level5Override IsNot Nothing Then
                    Dim override As New DeviceGroupGridListItem
                    override.computerID = _level5Override.ComputerLevelOverride
                    override.GroupID = -1
                    override.InstallPolicyID = _level5Override.InstallPolicyID
                    override.SoftwarePolicyID = _level5Override.SoftwarePolicyID
                    override.RebootPolicyID = _level5Override.RebootPolicyID
                    override.Priority = _level5Override.Priority
                    override.ComputerLevelOverride = _level5Override.ComputerLevelOverride
                    override.ApprovalPolicyCount = _level5Override.ApprovalPolicies
                    override.Group = _level5Override.GroupName
                    override.InstallPolicy = New PolicyItem With {.PolicyName = _level5Override.InstallPolicy, .CanBeEdited = True}
                    override.RebootPolicy = New PolicyItem With {.PolicyName = _level5Override.RebootPolicy, .CanBeEdited = True}
                    override.ApprovalPolicies = New PolicyItem With {.PolicyName = _level5Override.ApprovalPolicies.ToString, .CanBeEdited = True}
                    If SoftwareEnabled Then
                        override.SoftwarePolicy = New PolicyItem With {.PolicyName = _level5Override.SoftwarePolicy, .CanBeEdited = True}
                    Else
                        ' With software disabled, the override's software cell is also not
                        ' editable.
                        override.SoftwarePolicy = New PolicyItem With {.PolicyName = "-", .CanBeEdited = False}
                    End If
                    itemsToAdd.Add(override)
                End If

                DeviceGroupsCollection = itemsToAdd

                ' An ascending sort means a lower Priority value wins. Example: groups with
                ' priority 5 (install ID 3) and 10 (install ID 7), plus a fresh override at -1
                ' with install -1. The order is -1, 5, 10. The override is filtered out, so
                ' install policy 3 is used.
                Dim sortedList = itemsToAdd.OrderBy(Function(x) x.Priority).ToList

                ' If no row has an install policy, FirstOrDefault passes 0.
                SetPatchWindowDetail(sortedList.Where(Function(x) x.InstallPolicyID <> -1).Select(Function(y) y.InstallPolicyID).FirstOrDefault)

                ' If every row is -1, the effective name is Nothing.
                EffectiveInstallPolicy = sortedList.Where(Function(x) x.InstallPolicyID <> -1).Select(Function(y) y.InstallPolicy.PolicyName).FirstOrDefault
                EffectiveRebootPolicy = sortedList.Where(Function(x) x.RebootPolicyID <> -1).Select(Function(y) y.RebootPolicy.PolicyName).FirstOrDefault
                ' Approval counts are summed across all rows, including the override's.
                EffectiveApprovalPolicies = sortedList.Sum(Function(x) x.ApprovalPolicyCount).ToString
                If SoftwareEnabled Then
                    EffectiveSoftwarePolicy = sortedList.Where(Function(x) x.SoftwarePolicyID <> -1).Select(Function(y) y.SoftwarePolicy.PolicyName).FirstOrDefault
                Else
                    EffectiveSoftwarePolicy = "-"
                End If


                ' Recorded only after the collection and effective policies were set without
                ' error.
                _lastLoadedGroupsID = _selectedDevice.ComputerID
            Catch ex As Exception
                LogExceptionAndShowMessage("Loading device groups", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try

        End Sub

    End Class

End Namespace
