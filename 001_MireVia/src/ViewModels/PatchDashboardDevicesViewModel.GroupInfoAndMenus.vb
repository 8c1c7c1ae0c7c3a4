' Fills the device-group detail panel of the patch dashboard and builds the inputs for patch
' queries and context menus. BuildDeviceGroupInfo reads the selected group's policies through
' GetUnitOfWork and writes display strings, Yes/No option lists and visibility flags that the view
' binds to. GetFilterItems turns the current patch filter and tree selection into a list of
' PatchingFilterItem criteria. SetPatchWindowDetail formats one install policy's schedule into
' DetailWindow. The context-menu helpers recursively map a ContextMenuHelper tree onto DevExpress
' bar items.
Imports System.Collections.ObjectModel
Imports System.Data.OleDb
Imports System.Windows
Imports DevExpress.Data.Linq
Imports DevExpress.Xpf.Bars
Imports EvvaLin.Core.MessageClasses
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.core.EvvaLinDB
Imports MireVia.PatchManagerModels

Namespace ViewModels
Partial Public Class PatchDashboardDevicesViewModel
    Inherits IxbeDor.ViewModelBase

#Region "Queries"

#Region "Device Level"

    ''' <summary>
    ''' Builds device group info for shot info display
    ''' </summary>
    Private Sub BuildDeviceGroupInfo()
        ' The whole body shares one Try, so a failure partway leaves any properties already set in
        ' place, and the error is reported through the overlay actions and DialogService.
        Try
            GroupDetailsVisibility = Visibility.Visible
            ' The population label has three outcomes: no policy row gives "Not Set", Membership 0
            ' gives "Autojoin", and any other value gives "Manual".
            Dim patchGroupPolicy = GetUnitOfWork.PatchGroupPolicies.GetAll.FirstOrDefault(Function(x) x.GroupID = SelectedDeviceGroup.GroupID)
            If patchGroupPolicy Is Nothing Then
                PopulationDetail = "Not Set"
            ElseIf patchGroupPolicy.Membership = 0 Then
                PopulationDetail = "Autojoin"
            Else
                PopulationDetail = "Manual"
            End If
            Dim installPolicy = GetUnitOfWork.InstallSoftwarePolicies.GetAll.FirstOrDefault(Function(x) x.ID = SelectedDeviceGroup.InstallPolicyID)
            If installPolicy IsNot Nothing Then
                InstallPolicyName = installPolicy.Name
                InstallUpdateMode = GetDescription(CType(installPolicy.UpdateMode, modEnums.WindowsUpdateAgentModes))
                ' A new collection is built on each call, so options from an earlier group never
                ' carry over. Option indices 0 to 2 are each tested with CheckBit against the
                ' policy's Options. Each index becomes a Yes/No CheckItem labelled with that
                ' index's InstallPolicyOptions description.
                InstallOptions = New ObservableCollection(Of CheckItem)
                For I = 0 To 2
                    Dim co = New CheckItem
                    If CheckBit(I, installPolicy.Options) Then
                        co.Check = CheckItem.GroupOptionCheck.Yes
                    Else
                        co.Check = CheckItem.GroupOptionCheck.No
                    End If
                    co.OptionName = GetDescription(CType(I, modEnums.InstallPolicyOptions))
                    InstallOptions.Add(co)
                Next
                InstallDetailsVisibility = Visibility.Visible
            Else
                InstallPolicyName = "Not Set"
                InstallDetailsVisibility = Visibility.Collapsed
            End If

            ' When software policies are disabled, no lookup happens and SoftwareOptions keeps
            ' whatever it held before.
            If SoftwareEnabled = False Then
                SoftwarePolicyName = "-"
                SoftwareDetailsVisibility = Visibility.Collapsed
            Else
                ' The software policy is read from the same InstallSoftwarePolicies set as the
                ' install policy, keyed by SoftwarePolicyID. Its option labels also come from
                ' InstallPolicyOptions.
                Dim softwarePolicy = GetUnitOfWork.InstallSoftwarePolicies.GetAll.FirstOrDefault(Function(x) x.ID = SelectedDeviceGroup.SoftwarePolicyID)
                If softwarePolicy IsNot Nothing Then
                    SoftwarePolicyName = softwarePolicy.Name
                    SoftwareOptions = New ObservableCollection(Of CheckItem)
                    For I = 0 To 2
                        Dim co = New CheckItem
                        If CheckBit(I, softwarePolicy.Options) Then
                            co.Check = CheckItem.GroupOptionCheck.Yes
                        Else
                            co.Check = CheckItem.GroupOptionCheck.No
                        End If
                        co.OptionName = GetDescription(CType(I, modEnums.InstallPolicyOptions))
                        SoftwareOptions.Add(co)
                    Next
                    SoftwareDetailsVisibility = Visibility.Visible
                Else
                    SoftwarePolicyName = "Not Set"
                    SoftwareDetailsVisibility = Visibility.Collapsed
                End If
            End If

            Dim rebootPolicy = GetUnitOfWork.RebootPolicies.GetAll.FirstOrDefault(Function(x) x.ID = SelectedDeviceGroup.RebootPolicyID)
            If rebootPolicy IsNot Nothing Then
                RebootPolicyName = rebootPolicy.Name
                PatchRebootMode = GetDescription(CType(rebootPolicy.RebootMode, modEnums.RebootModes))
                RebootOptions = New ObservableCollection(Of CheckItem)
                ' Reboot policies expose only two option indices, 0 and 1, labelled from
                ' RebootPolicyOptions.
                For I = 0 To 1
                    Dim co = New CheckItem
                    If CheckBit(I, rebootPolicy.Options) Then
                        co.Check = CheckItem.GroupOptionCheck.Yes
                    Else
                        co.Check = CheckItem.GroupOptionCheck.No
                    End If
                    co.OptionName = GetDescription(CType(I, modEnums.RebootPolicyOptions))
                    RebootOptions.Add(co)
                Next

                ' An action value not listed here leaves RebootAction unchanged from its previous
                ' value.
                Select Case rebootPolicy.RebootAction
                    Case modEnums.RebootPolicyAction.SuppressNoAlert
                        RebootAction = "Suppress Reboot and Alert"
                    Case modEnums.RebootPolicyAction.Remind
                        ' The extension grows in 10-minute steps from a base of 10. For example,
                        ' ExtendReboot 0 gives 10 minutes and ExtendReboot 2 gives (2+1)*10 = 30
                        ' minutes.
                        Dim defaultTime = (rebootPolicy.ExtendReboot + 1) * 10
                        RebootAction = "After patch installation the reboot window is extended " &
                                       defaultTime & " minutes"
                    Case modEnums.RebootPolicyAction.PromptUser
                        RebootAction = "Scheduled reboot window"
                    Case modEnums.RebootPolicyAction.RebootImmediately
                        RebootAction = "Disable reboot window, issue reboot when patching is complete."
                End Select

                RebootDetailsVisibility = Visibility.Visible

            Else
                RebootPolicyName = "Not Set"
                RebootDetailsVisibility = Visibility.Collapsed
            End If
            Dim groupApprovalPolicies As List(Of PatchGroupApprovalPolicy)
            ' A group ID of -1 switches to rows that also carry -1 as GroupID but are matched to
            ' the selected device through ComputerLevelOverride. Otherwise every row for the group
            ' is used. Both branches sort by PolicyName.
            If SelectedDeviceGroup.GroupID = -1 Then
                groupApprovalPolicies =
                    (From x In GetUnitOfWork.PatchGroupApprovalPolicies.GetAll
                     Where x.GroupID = -1 AndAlso x.ComputerLevelOverride = SelectedDevice.ComputerID
                     Select x).OrderBy(Function(y) y.PolicyName).ToList()
            Else
                groupApprovalPolicies =
                    (From x In GetUnitOfWork.PatchGroupApprovalPolicies.GetAll
                     Where x.GroupID = SelectedDeviceGroup.GroupID
                     Select x).OrderBy(Function(y) y.PolicyName).ToList()
            End If

            ' Policies that require approval are prefixed with "*" and prepended, and the others
            ' are appended. Names sorted A(required), B(not), C(required) therefore produce "*C",
            ' "*A", "B", one per line. Required entries come first, in reverse name order.
            ApprovalList = ""
            If groupApprovalPolicies.Count > 0 Then
                For Each pol In groupApprovalPolicies
                    Dim approval = GetUnitOfWork.ApprovalPolicies.GetAll.FirstOrDefault(Function(c) c.ID = pol.ApprovalPolicyID)
                    If approval.RequiresApproval Then
                        ApprovalList = "*" & pol.PolicyName & Environment.NewLine & ApprovalList
                    Else
                        ApprovalList &= pol.PolicyName & Environment.NewLine
                    End If
                Next
            End If

        Catch ex As Exception
            LogExceptionAndShowMessage("Loading device group info", ex, _showOverlayAction, _hideOverlayAction,
                                       DialogService)
        End Try

    End Sub

    ''' <summary>
    ''' Returns an empty list when no filter is loaded, and in that case no tree-scope item is added
    ''' either.
    ''' </summary>
    Private Function GetFilterItems() As List(Of PatchingFilterItem)
        If CurrentPatchFilter Is Nothing Then Return New List(Of PatchingFilterItem)
        Dim excludedTypes As New List(Of Integer)

        For Each cat In CurrentPatchFilter.FilterCategories
            If cat.CategoryID <> 3 AndAlso cat.CategoryID <> 2 AndAlso cat.AllItemsSelected = True Then
                excludedTypes.Add(cat.CategoryID)
            End If
        Next

        ' Only selected options become criteria. Options whose category matches no case add
        ' nothing.
        Dim query = CurrentPatchFilter.FilterOptions.Where(Function(x) x.IsSelected = True)

        Dim patchingQuery As New List(Of PatchingFilterItem)
        Dim item As PatchingFilterItem
        For Each filter As PatchFilterItemViewModel In query
            item = Nothing
            If filter.IsSelected Then
                Select Case filter.CategoryID
                    Case CInt(modEnums.PatchFilterType.StatusFilter)
                        ' The option's Value must parse as an integer, otherwise Integer.Parse
                        ' throws. A status value matching none of the four cases yields no item.
                        Select Case Integer.Parse(filter.Value)
                            Case CInt(modEnums.PatchFilterCategoryStatusItems.MissingPatches)

                                ' The four status choices map onto two filter types with a "1"/"0"
                                ' value each: missing and installed use HIAG_Major, while ignored
                                ' and ready-to-install use HIAG_Minor.
                                item = New PatchingFilterItem With {
                            .FilterType = FilterType.HIAG_Major,
                            .Value = "1"
                                }
                            Case CInt(modEnums.PatchFilterCategoryStatusItems.InstalledPatches)
                                item = New PatchingFilterItem With {
                            .FilterType = FilterType.HIAG_Major,
                            .Value = "0"
                                }
                            Case CInt(modEnums.PatchFilterCategoryStatusItems.IgnoredPatches)
                                item = New PatchingFilterItem With {
                            .FilterType = FilterType.HIAG_Minor,
                            .Value = "1"
                                }
                            Case CInt(modEnums.PatchFilterCategoryStatusItems.ReadyInstall)
                                item = New PatchingFilterItem With {
                            .FilterType = FilterType.HIAG_Minor,
                            .Value = "0"
                                }
                        End Select

                    Case CInt(modEnums.PatchFilterType.ReleaseFilter)

                        item = New PatchingFilterItem With {
                            .FilterType = FilterType.Release,
                            .Value = filter.Value
                        }
                    ' Both OS categories share one OS filter type, so their selected values are
                    ' merged into the same kind of criterion.
                    Case CInt(modEnums.PatchFilterType.OsFilter), CInt(modEnums.PatchFilterType.SoftwareOsFilter)
                        item = New PatchingFilterItem With {
                            .FilterType = FilterType.OS,
                            .Value = filter.Value
                        }
                End Select
                If item IsNot Nothing Then
                    patchingQuery.Add(item)
                End If
            End If
        Next

        ' The tree selection adds one scope criterion carrying the node Id: Location maps to
        ' Location, DeviceGroup to ClientGroup, and Device to MachineGroup. Any other node type
        ' adds no scope.
        If CurrentTreeItem.Type = WindowsCommandModels.ComputerManagementItemType.Location Then
            patchingQuery.Add(New PatchingFilterItem With {.FilterType = FilterType.Location, .Value = CurrentTreeItem.Id.ToString})
        ElseIf CurrentTreeItem.Type = WindowsCommandModels.ComputerManagementItemType.DeviceGroup Then
            patchingQuery.Add(New PatchingFilterItem With {.FilterType = FilterType.ClientGroup, .Value = CurrentTreeItem.Id.ToString})
        ElseIf CurrentTreeItem.Type = WindowsCommandModels.ComputerManagementItemType.Device Then
            patchingQuery.Add(New PatchingFilterItem With {.FilterType = FilterType.MachineGroup, .Value = CurrentTreeItem.Id.ToString})
        End If


        Return patchingQuery
    End Function

    ''' <summary>
    ''' Sets DetailWindow to an empty string when no install policy has the given ID.
    ''' </summary>
    Private Sub SetPatchWindowDetail(installPolicyID As Integer)
        Dim currentInstallPolicy = GetUnitOfWork.InstallSoftwarePolicies.GetAll.FirstOrDefault _
                (Function(x) x.ID = installPolicyID)
        If currentInstallPolicy IsNot Nothing Then
            ' The order of cases matters here. Custom is caught first, then any remaining day
            ' other than Everyday gets the full "Every <day> At <start> - <stop>" text, and
            ' Everyday falls to Case Else and shows only its description.
            Select Case currentInstallPolicy.Day

                Case modEnums.DayOptions.Custom
                    DetailWindow = "Custom"

                Case Is <> modEnums.DayOptions.Everyday
                    ' The start time is obtained by parsing the StartTime enum's description text,
                    ' so that description must be a string Convert.ToDateTime accepts.
                    Dim start = Convert.ToDateTime(modEnums.GetDescription(CType(currentInstallPolicy.StartTime, modEnums.StartTime)))
                    ' The stop time adds the hours looked up from DurationOptions for the policy's
                    ' Duration. Only the short time ("t") is shown, so a window that starts at
                    ' 22:00 and runs 4 hours displays its end as 02:00 with no day change.
                    Dim stopTime = start.AddHours(modEnums.DurationOptions(currentInstallPolicy.Duration))
                    DetailWindow = "Every " & modEnums.GetDescription(CType(currentInstallPolicy.Day, modEnums.DayOptions)) & " At " &
                                 modEnums.GetDescription(CType(currentInstallPolicy.StartTime, modEnums.StartTime)) &
                                 " - " & stopTime.ToString("t")

                Case Else
                    DetailWindow = modEnums.GetDescription(CType(currentInstallPolicy.Day, modEnums.DayOptions))
            End Select
        Else
            DetailWindow = ""
        End If
    End Sub
#End Region
#End Region

    Public Sub RefreshAction(prop As Object, Optional HandleLoadAction As Boolean = True)
        Task.Factory.StartNew(
               Sub()

               End Sub)

    End Sub

#Region "Context Menu"

    ''' <summary>
    ''' Copies the display text, the command and the Tag as CommandParameter, so the command
    ''' receives whatever object the helper item carried.
    ''' </summary>
    Private Function ConvertContextMenuItemToBarButton(cmi As MireVia.Classes.ContextMenuHelper.ContextMenuItem) _
        As BarButtonItem
        Dim ret = New BarButtonItem()
        ret.Content = cmi.DisplayText
        ret.Command = cmi.Command
        ret.CommandParameter = cmi.Tag
        Return ret
    End Function

    ''' <summary>
    ''' Children are converted in their original order, and the method recurses into nested submenus
    ''' to any depth.
    ''' </summary>
    Private Function ConvertContextSubMenuToBarSubItem(parentCsm As MireVia.Classes.ContextMenuHelper.ContextSubMenu) _
        As BarSubItem
        Dim item As MireVia.Classes.ContextMenuHelper.ContextMenuItem
        Dim sub_menu As MireVia.Classes.ContextMenuHelper.ContextSubMenu
        Dim ret = New BarSubItem()
        ret.Content = parentCsm.DisplayText
        For Each child As MireVia.Classes.ContextMenuHelper.Interfaces.IContextMenuBaseItem In parentCsm.Children
            ' Any child that is not a ContextMenuItem is treated as a ContextSubMenu and converted
            ' recursively.
            If TypeOf child Is MireVia.Classes.ContextMenuHelper.ContextMenuItem Then
                item = child
                ret.Items.Add(ConvertContextMenuItemToBarButton(item))
            Else
                sub_menu = child
                ret.Items.Add(ConvertContextSubMenuToBarSubItem(sub_menu))
            End If
        Next
        Return ret
    End Function

#End Region


End Class
End Namespace
