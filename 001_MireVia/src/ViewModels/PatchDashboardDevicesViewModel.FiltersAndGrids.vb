' Builds the filtered data sources behind the devices, device-patches and patch-history grids,
' fills grid context menus, opens patch detail links and dialogs, and pushes group patch
' auto-approval changes through a database command queue. Each Build method turns the current tree
' node, the selected devices and the CurrentPatchFilter options into per-column criteria, joins
' the non-empty ones with AND, and swaps in a new list source, detaching the DataRequest handler
' from the old source first. The builders share SelectedDevices, so BuildDeviceCollection clears
' the selection before the patch and history builders filter on it. AutoJoinAction queues command
' 19, polls until the automation server removes it, resets auto-set approvals, then queues command
' 22.
Imports System.ComponentModel
Imports DevExpress.Data.Filtering
Imports DevExpress.Xpf.Bars
Imports DevExpress.Xpf.Grid
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLin.Extensions
Imports IxbeDor
Imports MireVia.Classes.ContextMenuHelper
Imports MireVia.Classes.ContextMenuHelper.Interfaces
Imports MireVia.ViewModels.ListSources.ListControls
Imports MireVia.ViewModels.ListSources.Sources.PatchManager
Imports MireVia.Views

Namespace ViewModels
    Partial Public Class PatchDashboardDevicesViewModel : Inherits IxbeDor.ViewModelBase


        'Auto Approvals
        Private Sub AutoJoinAction(previousPolicies As List(Of Integer))
            ' Every failure here, including the wait timeout raised further down, ends in the
            ' Catch and is only logged, so callers never see an exception from this method.
            Try
                Dim connectionFactory = New EvvaLinConnection.EvvaLinConnectionFactory()
                ' A fresh connection is opened for each call and disposed by the Using block when
                ' the method leaves it, whether it finishes normally or throws.
                Using connection = connectionFactory.CreateConnection(objConfig)
                    'Send command to Automation to update this groups patch auto approvals 
                    Dim sql As String = "INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (""19"",""Patchmanager Group Update"");"
                    ' INSERT IGNORE turns errors such as a duplicate-key clash into warnings, so a
                    ' command row that is already queued does not abort the method.
                    connection.ExecuteQuery(sql)

                    ' The queued row is polled until the automation server removes it; the loop
                    ' stops either when the SELECT returns no rows or when the counter reaches
                    ' zero.
                    sql = "SELECT * FROM `dbaseagentcontrol` WHERE `command`=19 and `parameters` = 'Patchmanager Group Update';"
                    ' At most 60 polls with a 5000 ms sleep between them, so the calling thread
                    ' blocks for up to 60 × 5 = 300 seconds.
                    Dim TimeOutCounter = 60 '(60 x 5 seconds = 5minutes)
                    'While not past our timeout of 5 minutes, or the Update command is sitll in the queue, sleep for 5 seconds while waiting for the automation server to execute the command.
                    While EvvaLinCommon.SqlHelper.IsDataSetPopulated(connection.ExecuteQuery(sql)) AndAlso TimeOutCounter > 0
                        ' Thread.Sleep blocks whichever thread called AutoJoinAction for the whole
                        ' wait.
                        System.Threading.Thread.Sleep(5000)
                        TimeOutCounter -= 1
                    End While


                    ' Builds an IN clause from the previous policy IDs using ListToCSV; with an
                    ' empty list it is an empty string, and the joins below then omit it entirely.
                    Dim policiesExclusion = If(previousPolicies.Count > 0, $" pas.ApprovalPolicyID in ({ListToCSV(previousPolicies)}) ", String.Empty)

                    '----) Set Auto Approvals grid to unapproved so that one good auto apply script can approve it again.
                    sql = $"UPDATE hotfix hf JOIN `patchgrouppolicies` sg ON sg.GroupID={DeviceGroupsCollection.Last().GroupID} AND hf.computerid=sg.computerLeveloverride " &
                            $" JOIN `patchgroupapprovalpolicies` pgap ON pgap.GroupID = sg.GroupID " &
                            $" JOIN Patchapprovalsettings pas ON pas.hotfixid=hf.hotfixid AND (pas.ApprovalPolicyID = pgap.approvalpolicyID {If(previousPolicies.Count > 0, " OR" & policiesExclusion, String.Empty)}) " &
                            $" SET hf.approved = 0, hf.stage=0 " &
                            $" WHERE pas.setby=""Auto"" AND (hf.os=pas.os or pas.os = '');"
                    ' Sets approved and stage back to 0 for hotfix rows that belong to computers
                    ' joined through the last entry of DeviceGroupsCollection. Only rows whose
                    ' approval was set by "Auto" are touched, and only where the OS matches or the
                    ' policy OS is blank. The policy may be either one now attached to the group
                    ' or one of the previous policies. An empty DeviceGroupsCollection makes
                    ' Last() throw, which is caught and logged.
                    connection.ExecuteNonQuery(sql)

                    ' This second reset runs only when previous policies exist and is not limited
                    ' to the group. It clears every auto-set hotfix approval tied to those policy
                    ' IDs, so patches that lose their policy also lose their approval.
                    If previousPolicies.Count > 0 Then
                        'Reset any patch approvals that were previous but losing approvals.
                        sql = $"UPDATE hotfix hf " &
                            $" JOIN Patchapprovalsettings pas ON pas.hotfixid=hf.hotfixid AND {policiesExclusion} " &
                            $" SET hf.approved = 0, hf.stage=0 " &
                            $" WHERE pas.setby=""Auto"" AND (hf.os=pas.os or pas.os = '');"
                        connection.ExecuteNonQuery(sql)
                    End If


                    'Send Command to automation to apply auto patch approvals.
                    sql = "INSERT IGNORE INTO `dbaseagentcontrol` (`Command`, `Parameters`) VALUES (" & 22 & "," & CheckString("2", ");", True)
                    ' Queues command 22 with parameters built by CheckString. The timeout check
                    ' comes after this insert, so both resets and this command still run even when
                    ' the server never took command 19; only then is the TimeoutException thrown
                    ' and logged.
                    connection.ExecuteNonQuery(sql)

                    'After a 5 minute timeout of waiting for the automation server to take the update command, throw an error.
                    If TimeOutCounter = 0 Then Throw New TimeoutException("Group Auto join Command was not gathered by the automation server. The automation Server may need to be restarted.")

                End Using
            Catch ex As Exception
                ' Only the exception message is logged; no dialog is shown, unlike the Build
                ' methods below.
                LogEvent("Unable to update Hotfix Auto Approvals: " & ex.Message)
            End Try
        End Sub

        'Deployment Filter
        Public ReadOnly Property DoDeploymentFilterCommand As System.Windows.Input.ICommand
            Get
                Return _doDeploymentFilter
            End Get
        End Property
        ''' <summary>
        ''' The command parameter is converted with CInt, so a value that cannot be converted throws
        ''' InvalidCastException here before FilterDeployment runs.
        ''' </summary>
        Public Sub DoDeploymentFilterAction(prop As Object)
            FilterDeployment(CInt(prop))
        End Sub
        Public Sub StoreColumnAction(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        End Sub

        'ContextMenu for Devices/Patches/History

        Public ReadOnly Property LoadGridMenuCommand As System.Windows.Input.ICommand
            Get
                Return _loadGridMenuCommand
            End Get
        End Property
        ''' <summary>
        ''' Rebuilds a grid's popup menu from OnDemandMenuItems each time it opens; parameters that
        ''' are not GridMenuEventArgs are ignored.
        ''' </summary>
        Public Sub LoadGridMenuAction(prop As Object)
            If TypeOf prop Is GridMenuEventArgs Then
                Dim menuArgs = DirectCast(prop, GridMenuEventArgs)
                ' Returning before ClearItems leaves the column-header menu as the grid built it;
                ' only row and cell menus are replaced.
                If TypeOf menuArgs.TargetElement Is GridColumnHeader Then Return
                DirectCast(menuArgs.MenuInfo.Menu, CustomizablePopupMenuBase).ClearItems()
                ' Items are converted in list order, so menu order follows OnDemandMenuItems. Any
                ' item that is not a ContextMenuItem is handled as a ContextSubMenu.
                For Each MenuItem In OnDemandMenuItems
                    If TypeOf MenuItem Is ContextMenuItem Then
                        Dim contextMenuItem As ContextMenuItem = MenuItem
                        DirectCast(menuArgs.MenuInfo.Menu, PopupMenu).Items.Add(ConvertContextMenuItemToBarButton(contextMenuItem))
                    Else
                        Dim contextSubMenu As ContextSubMenu = MenuItem
                        DirectCast(menuArgs.MenuInfo.Menu, PopupMenu).Items.Add(ConvertContextSubMenuToBarSubItem(contextSubMenu))
                    End If
                Next
            End If
        End Sub

        'Patch Vulnerablities
        Public ReadOnly Property OpenCVSSModalCommand As System.Windows.Input.ICommand
            Get
                Return _openCVSSModal
            End Get
        End Property
        ''' <summary>
        ''' Opens the CVSS dialog only for a score above zero, using the first selected patch's
        ''' GUID, KB ID, OS and third-party flag. ShowDialog blocks until the modal closes, so the
        ''' overlay shown before it is hidden only after the user dismisses the dialog.
        ''' </summary>
        Private Sub OpenCVSSModalAction(prop As Object)
            If CDbl(prop) > 0 Then
                Dim cvss As New CVSSModalViewModel(_unitOfWorkFactory, SelectedPatches(0).PatchGUID.ToString(), SelectedPatches(0).KBID, SelectedPatches(0).OS, SelectedPatches(0).IsThirdParty)
                Dim modal As New CVSSModal(cvss)
                _showOverlayAction.Invoke()
                modal.ShowDialog()
                _hideOverlayAction.Invoke()
            End If

        End Sub
        Public ReadOnly Property OpenKBIDCommand As System.Windows.Input.ICommand
            Get
                Return _openKBID
            End Get
        End Property
        Private Sub OpenKBIDAction(prop As Object)
            ' Opens the KB article for the first selected patch through the shell's default URL
            ' handler; an empty SelectedPatches makes the index throw.
            Process.Start("http://support.microsoft.com/en-us/kb/" & SelectedPatches(0).KBID)
        End Sub
        Public ReadOnly Property OpenPHKBIDCommand As System.Windows.Input.ICommand
            Get
                Return _openPHKBID
            End Get
        End Property
        Private Sub OpenPHKBIDAction(prop As Object)
            ' Same as the patch KB link but reads the KB ID from the first selected patch-history
            ' record.
            Process.Start("http://support.microsoft.com/en-us/kb/" & SelectedPatchHistoryRecords(0).KBId)
        End Sub
        Public ReadOnly Property OpenBulletinCommand As System.Windows.Input.ICommand
            Get
                Return _openBulletin
            End Get
        End Property
        Private Sub OpenBulletinAction(prop As Object)
            ' Opens the security bulletin page named by the first selected patch's Bulletin value.
            Process.Start("https://technet.microsoft.com/en-us/library/security/" & SelectedPatches(0).Bulletin)
        End Sub

        'CurrentPatch State Filter
        Public Sub FilterDeployment(state As Integer)
            ' Maps a deployment state code to an equality filter on PatchStateText. Codes 0 to 3
            ' select NotAttempted, Pushed, Failed and Installed; any other code exits and leaves
            ' the current PatchesFilterCriteria unchanged.
            Select Case state
                Case 0
                    ' Spaces are removed from the NotAttempted description only; the other three
                    ' descriptions are compared exactly as GetDescription returns them.
                    PatchesFilterCriteria = New BinaryOperator("PatchStateText", modEnums.GetDescription(modEnums.PatchStates.NotAttempted).Replace(" ", ""), BinaryOperatorType.Equal)
                Case 1
                    PatchesFilterCriteria = New BinaryOperator("PatchStateText", modEnums.GetDescription(modEnums.PatchStates.Pushed), BinaryOperatorType.Equal)
                Case 2
                    PatchesFilterCriteria = New BinaryOperator("PatchStateText", modEnums.GetDescription(modEnums.PatchStates.Failed), BinaryOperatorType.Equal)
                Case 3
                    PatchesFilterCriteria = New BinaryOperator("PatchStateText", modEnums.GetDescription(modEnums.PatchStates.Installed), BinaryOperatorType.Equal)
                Case Else
                    Exit Sub
            End Select
        End Sub

        ''' <summary>
        ''' Rebuilds the devices grid source from the tree selection and the device quick filters.
        ''' Selections and the device-patch collection are cleared first, so nothing from the
        ''' previous device set stays selected.
        ''' </summary>
        Private Sub BuildDeviceCollection()
            Try
                SelectedDevices?.Clear()
                SelectedDevice = Nothing
                SelectedPatches?.Clear()
                DevicePatchesCollection?.Clear()
                'Add tree Filters

                GetFilterItems()

                Dim TreeFilter As EvvaLinCriteria
                Dim OSFilter As EvvaLinCriteria
                Dim StageFilter As EvvaLinCriteria
                Dim ManagedFilter As EvvaLinCriteria

                ' Detaching the handler from the old source before replacing it stops the
                ' discarded source from still raising DataRequest into this view model.
                If _devicesListSource IsNot Nothing Then RemoveHandler _devicesListSource.DataRequest, AddressOf DevicesListSourceDataRequestHandler
                Dim categoryFilteredCriteria As IList(Of PatchFilterItemViewModel) = New List(Of PatchFilterItemViewModel)()
                Dim stageFilteredCriteria As IList(Of PatchFilterItemViewModel) = New List(Of PatchFilterItemViewModel)()
                Dim managedFilteredCriteria As IList(Of PatchFilterItemViewModel) = New List(Of PatchFilterItemViewModel)()

                'Item Level Filter.
                If CurrentTreeItem.Type <> TreeNodeTypes.Behaviour Then
                    ' Customer, Site and DeviceGroup nodes filter on client, location or group ID.
                    ' Behaviour nodes and any other node type add no tree filter, so TreeFilter
                    ' stays Nothing.
                    Select Case CurrentTreeItem.Type
                        Case TreeNodeTypes.Customer
                            TreeFilter = EvvaLinCriteria.CreateCriteriaEquals("`computers`.`clientid`", CurrentTreeItem.Id.ToString())
                        Case TreeNodeTypes.Site
                            TreeFilter = EvvaLinCriteria.CreateCriteriaEquals("`computers`.`locationid`", CurrentTreeItem.Id.ToString())
                        Case TreeNodeTypes.DeviceGroup
                            TreeFilter = EvvaLinCriteria.CreateCriteriaEquals("`sgwc`.`groupid`", CurrentTreeItem.Id.ToString())
                    End Select
                End If

                'Quick Filters.
                If CurrentPatchFilter IsNot Nothing Then
                    ' A category contributes only when at least one of its options is selected;
                    ' unselected categories add nothing to any of the lists.
                    For Each category In CurrentPatchFilter.FilterCategories
                        Dim TypeIsNotSelected As Boolean = True
                        Dim TempCriteriaList As New List(Of PatchFilterItemViewModel)
                        For Each filterItem In category.FilterOptions
                            If filterItem.IsSelected Then
                                TypeIsNotSelected = False
                                TempCriteriaList.Add(filterItem)
                            End If
                        Next
                        If TypeIsNotSelected = False Then
                            For Each item In TempCriteriaList
                                ' Options from categories 3 and 2 both go into
                                ' categoryFilteredCriteria and are matched against `cps`.`os`
                                ' below. Category 0 feeds the managed list and category 1 the
                                ' stage list; other category IDs are ignored.
                                Select Case item.CategoryID
                                    Case 3 'OS
                                        categoryFilteredCriteria.Add(item)
                                    Case 2 'Device Group
                                        categoryFilteredCriteria.Add(item)
                                    Case 0 'Managment
                                        managedFilteredCriteria.Add(item)
                                    Case 1
                                        stageFilteredCriteria.Add(item)
                                End Select
                            Next
                        End If
                    Next
                End If

                'OS
                If categoryFilteredCriteria.Count = 1 Then
                    ' One selected value gives a plain equality. Two or more give an OR group, so
                    ' selecting options A and B yields os = A OR os = B.
                    OSFilter = EvvaLinCriteria.CreateCriteriaEquals("`cps`.`os`", categoryFilteredCriteria(0).Value)
                ElseIf categoryFilteredCriteria.Count > 1 Then
                    OSFilter = EvvaLinCriteria.CreateCriteriaCriteriaOr(Nothing)
                    For Each filterItem In categoryFilteredCriteria
                        OSFilter.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`cps`.`os`", filterItem.Value))
                    Next
                End If

                'Stage
                If stageFilteredCriteria.Count = 1 Then
                    ' Stage uses the same pattern: one value gives an equality on `cps`.`stage`,
                    ' more values give an OR of equalities.
                    StageFilter = EvvaLinCriteria.CreateCriteriaEquals("`cps`.`stage`", stageFilteredCriteria(0).Value)
                ElseIf stageFilteredCriteria.Count > 1 Then
                    StageFilter = EvvaLinCriteria.CreateCriteriaCriteriaOr(Nothing)
                    For Each filterItem In stageFilteredCriteria
                        StageFilter.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`cps`.`stage`", filterItem.Value))
                    Next
                End If

                'Managed
                If managedFilteredCriteria.Count = 1 Then
                    ' A single managed option maps ID 1 to managedmicrosoft = 1, ID 2 to
                    ' managedthirdparty = 1, ID 3 to managedmicrosoft = 0 and ID 4 to
                    ' managedthirdparty = 0; other IDs leave ManagedFilter Nothing.
                    Select Case managedFilteredCriteria(0).ID
                        Case 1
                            ManagedFilter = EvvaLinCriteria.CreateCriteriaEquals("`cps`.`managedmicrosoft`", "1")
                        Case 2
                            ManagedFilter = EvvaLinCriteria.CreateCriteriaEquals("`cps`.`managedthirdparty`", "1")
                        Case 3
                            ManagedFilter = EvvaLinCriteria.CreateCriteriaEquals("`cps`.`managedmicrosoft`", "0")
                        Case 4
                            ManagedFilter = EvvaLinCriteria.CreateCriteriaEquals("`cps`.`managedthirdparty`", "0")
                    End Select
                ElseIf managedFilteredCriteria.Count > 0 AndAlso managedFilteredCriteria.Count < 4 Then
                    ' Two or three selections are ORed with the same ID mapping; four or more
                    ' selections skip the managed filter altogether.
                    ManagedFilter = EvvaLinCriteria.CreateCriteriaCriteriaOr(Nothing)
                    For Each filterItem In managedFilteredCriteria
                        Select Case filterItem.ID
                            Case 1
                                ManagedFilter.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`cps`.`managedmicrosoft`", "1"))
                            Case 2
                                ManagedFilter.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`cps`.`managedthirdparty`", "1"))
                            Case 3
                                ManagedFilter.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`cps`.`managedmicrosoft`", "0"))
                            Case 4
                                ManagedFilter.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`cps`.`managedthirdparty`", "0"))
                        End Select
                    Next
                End If

                'Create Criteria From Specific Filters.
                Dim criteriaFilters As EvvaLinCriteria() = {TreeFilter, OSFilter, StageFilter, ManagedFilter}

                ' Unset filters are dropped. If none remain, criteria stays Nothing and the list
                ' source is created without criteria.
                Dim criteriaFiltersArray As EvvaLinCriteria() = criteriaFilters.Where(Function(i) i IsNot Nothing).ToArray()
                Dim criteria As EvvaLinCriteria = Nothing
                If criteriaFiltersArray.Count() > 0 Then criteria = EvvaLinCriteria.CreateCriteriaCriteriaAnd(criteriaFiltersArray)

                'Create Devices Grid With Main Criteria
                _devicesListSource = New DeviceSummaryListSource(GetUnitOfWork(), criteria) '(unit, criteria)
                ' The handler is attached only after the new source exists; if anything above
                ' threw, the old source stays assigned but detached.
                AddHandler _devicesListSource.DataRequest, AddressOf DevicesListSourceDataRequestHandler
            Catch ex As Exception
                LogExceptionAndShowMessage("Loading devices", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
            ' Raised even after an exception so the view always re-reads DeviceCollection.
            NotifyPropertyChanged("DeviceCollection")
        End Sub
        ''' <summary>
        ''' Rebuilds the device-patches grid source for the selected devices plus the approved,
        ''' category and manufacturer quick filters; it does nothing while no patch filter exists.
        ''' </summary>
        Private Sub BuildDevicePatchCollection()
            Try
                If CurrentPatchFilter Is Nothing Then Return
                If _devicePatchesListSource IsNot Nothing Then RemoveHandler _devicePatchesListSource.DataRequest, AddressOf DevicePatchesListSourceDataRequestHandler

                Dim DevicesFilter As EvvaLinCriteria
                Dim ApprovedFilter As EvvaLinCriteria
                Dim CategoryFilter As EvvaLinCriteria
                Dim ManufacturerFilter As EvvaLinCriteria

                Dim approvedFilteredCriteria As IList(Of PatchFilterItemViewModel) = New List(Of PatchFilterItemViewModel)()
                Dim categoryFilteredCriteria As IList(Of PatchFilterItemViewModel) = New List(Of PatchFilterItemViewModel)()
                Dim manufacturerFilteredCriteria As IList(Of PatchFilterItemViewModel) = New List(Of PatchFilterItemViewModel)()

                ' SelectedDevices must be non-null here; a Nothing collection throws and is
                ' reported by the Catch.
                Dim deviceIDs As IList(Of Integer) = SelectedDevices.Select(Function(d) d.ComputerID).ToList()

                'Quick Filters.
                For Each category In CurrentPatchFilter.FilterCategories
                    ' Unlike the device grid, a category counts only when it is partly selected.
                    ' With three options and two selected, the two are used; with all three or
                    ' none selected, the category adds no filter.
                    Dim categoryIsAll As Boolean = True
                    Dim categoryIsNone As Boolean = True
                    Dim TempCriteriaList As New List(Of PatchFilterItemViewModel)
                    For Each filterItem In category.FilterOptions
                        If filterItem.IsSelected Then
                            categoryIsNone = False
                            TempCriteriaList.Add(filterItem)
                        Else
                            categoryIsAll = False
                        End If
                    Next
                    If categoryIsAll = False AndAlso categoryIsNone = False Then
                        For Each itm In TempCriteriaList
                            ' Only categories 4, 5 and 6 apply to patches; device-side categories
                            ' 0 to 3 fall through and are ignored.
                            Select Case itm.CategoryID
                                Case 4
                                    approvedFilteredCriteria.Add(itm)
                                Case 5
                                    categoryFilteredCriteria.Add(itm)
                                Case 6
                                    manufacturerFilteredCriteria.Add(itm)
                            End Select
                        Next
                    End If
                Next


                ' With no selected devices, ComputerID is filtered to -1 instead of leaving the
                ' device filter out, which would not restrict the grid by device at all.
                If deviceIDs.Count = 0 Then
                    DevicesFilter = EvvaLinCriteria.CreateCriteriaEquals("`Patch`.`ComputerID`", "-1")
                ElseIf deviceIDs.Count = 1 Then
                    DevicesFilter = EvvaLinCriteria.CreateCriteriaEquals("`Patch`.`ComputerID`", deviceIDs(0).ToString())
                Else
                    ' Several selected devices give an OR of ComputerID equalities, one per
                    ' device, in selection order.
                    DevicesFilter = EvvaLinCriteria.CreateCriteriaCriteriaOr(Nothing)
                    For Each item In deviceIDs
                        DevicesFilter.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`Patch`.`ComputerID`", item.ToString()))
                    Next
                End If

                'Approved.
                If approvedFilteredCriteria.Count = 1 Then
                    ' The approved, category and manufacturer filters follow the same rule: one
                    ' value gives an equality, more values give an OR group.
                    ApprovedFilter = EvvaLinCriteria.CreateCriteriaEquals("`Patch`.`Approved`", approvedFilteredCriteria(0).Value)
                ElseIf approvedFilteredCriteria.Count > 1 Then
                    ApprovedFilter = EvvaLinCriteria.CreateCriteriaCriteriaOr(Nothing)
                    For Each filterItem In approvedFilteredCriteria
                        ApprovedFilter.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`Patch`.`Approved`", filterItem.Value))
                    Next
                End If

                'Category
                If categoryFilteredCriteria.Count = 1 Then
                    CategoryFilter = EvvaLinCriteria.CreateCriteriaEquals("`PatchData`.`CategoryName`", categoryFilteredCriteria(0).Value)
                ElseIf categoryFilteredCriteria.Count > 1 Then
                    CategoryFilter = EvvaLinCriteria.CreateCriteriaCriteriaOr(Nothing)
                    For Each filterItem In categoryFilteredCriteria
                        CategoryFilter.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`PatchData`.`CategoryName`", filterItem.Value))
                    Next
                End If

                'Manufacturer
                If manufacturerFilteredCriteria.Count = 1 Then
                    ManufacturerFilter = EvvaLinCriteria.CreateCriteriaEquals("`PatchData`.`Manufacturer`", manufacturerFilteredCriteria(0).Value)
                ElseIf manufacturerFilteredCriteria.Count > 1 Then
                    ManufacturerFilter = EvvaLinCriteria.CreateCriteriaCriteriaOr(Nothing)
                    For Each filterItem In manufacturerFilteredCriteria
                        ManufacturerFilter.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`PatchData`.`Manufacturer`", filterItem.Value))
                    Next
                End If

                'Create Criteria From Specific Filters.
                Dim criteriaFilters As EvvaLinCriteria() = {DevicesFilter, ApprovedFilter, CategoryFilter, ManufacturerFilter}

                ' DevicesFilter is always set, so the AND here always has at least one member and
                ' criteria is never Nothing.
                Dim criteria As EvvaLinCriteria = EvvaLinCriteria.CreateCriteriaCriteriaAnd(criteriaFilters.Where(Function(i) i IsNot Nothing).ToArray())

                'Create Device Patches Grid With Main Criteria
                _devicePatchesListSource = New DevicePatchSummaryListSource(GetUnitOfWork(), criteria, 0)
                AddHandler _devicePatchesListSource.DataRequest, AddressOf DevicePatchesListSourceDataRequestHandler
                ' Notifies only on success; after an exception the view is not told to refresh
                ' DevicePatches.
                NotifyPropertyChanged("DevicePatches")
            Catch ex As Exception
                LogExceptionAndShowMessage("Loading device patches", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
        End Sub
        ''' <summary>
        ''' Rebuilds the patch-history grid for the selected devices only; quick filters are not
        ''' applied, although a missing patch filter still stops the rebuild.
        ''' </summary>
        Private Sub BuildPatchHistoryCollection()
            Try
                If CurrentPatchFilter Is Nothing Then Return
                If _patchHistoryListSource IsNot Nothing Then RemoveHandler _patchHistoryListSource.DataRequest, AddressOf DevicePatchHistoryListSourceDataRequestHandler

                Dim computerFilter As EvvaLinCriteria
                Dim deviceIDs As IList(Of Integer) = SelectedDevices.Select(Function(d) d.ComputerID).ToList()
                ' The same -1 device rule and OR-per-device pattern as the patch grid, here on
                ' `ph`.`computerid`.
                If deviceIDs.Count = 0 Then
                    computerFilter = EvvaLinCriteria.CreateCriteriaEquals("`ph`.`computerid`", "-1")
                ElseIf deviceIDs.Count = 1 Then
                    computerFilter = EvvaLinCriteria.CreateCriteriaEquals("`ph`.`computerid`", deviceIDs(0).ToString())
                Else
                    computerFilter = EvvaLinCriteria.CreateCriteriaCriteriaOr(Nothing)
                    For Each item In deviceIDs
                        computerFilter.AddGroupOperationValue(EvvaLinCriteria.CreateCriteriaEquals("`ph`.`computerid`", item.ToString()))
                    Next
                End If

                'Create Patch History Grid With Main Criteria
                _patchHistoryListSource = New DevicePatchHistorySummaryListSource(GetUnitOfWork(), computerFilter, 0)
                AddHandler _patchHistoryListSource.DataRequest, AddressOf DevicePatchHistoryListSourceDataRequestHandler
                ' Raised only when the new history source was built without error.
                NotifyPropertyChanged("PatchHistoryRecords")
            Catch ex As Exception
                LogExceptionAndShowMessage("Loading device patch history", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
        End Sub
        Private Sub BuildPatchJobCollection()
            Try
                ' Loads patch jobs for the single selected device through _patchJobInfoViewModel;
                ' a Nothing _selectedDevice throws and is reported by the Catch.
                _patchJobInfoViewModel.BuildPatchJobCollection(_selectedDevice.ComputerID, Nothing, Nothing, True, Nothing)
                ' The loaded device ID is recorded only after the load succeeds, so a failed load
                ' leaves the previous ID in place.
                _lastLoadedPatchJobsID = _selectedDevice.ComputerID
            Catch ex As Exception
                LogExceptionAndShowMessage("Loading patch job", ex, _showOverlayAction, _hideOverlayAction, DialogService)
            End Try
        End Sub
    End Class
End Namespace
