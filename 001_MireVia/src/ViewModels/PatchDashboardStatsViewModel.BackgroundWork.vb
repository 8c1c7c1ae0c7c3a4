' Runs the patch dashboard's background loads and tracks when they all finish. Each DoWork handler
' calls one load routine, and each completion handler goes through WorkDone, which counts down a
' shared counter before that section's own completion event is signalled. When the counter reaches
' zero it is reset for the next round, optional timing results are shown, and the loading
' indicator may be hidden. GetFilterItems turns the selected filter options and the current tree
' node into PatchingFilterItem records. LoadStatusItems builds the status bar's totals and each
' total's change against history.
Imports System.ComponentModel
Imports System.Threading
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Extensions
Imports IxbeDor
Imports IxbeDor.Services

Namespace ViewModels

	Partial Public Class PatchDashboardStatsViewModel
		Inherits ViewModelBase

#Region " Background worker "

		''' <summary>
		''' Translates the filter panel's selected options into PatchingFilterItem entries, then
		''' appends one scope entry from the selected tree node. With no current filter it returns
		''' an empty list before the tree node is read, so the scope entry is dropped as well.
		''' </summary>
		Private Function GetFilterItems() As List(Of PatchingFilterItem)
			If CurrentPatchFilter Is Nothing Then
				Return New List(Of PatchingFilterItem)()
			End If

			' Clear list of category IDs
			Dim categoryIDs = New List(Of Integer)()

			' Get any category ID's that have all of their items selected and add the category ID to the list
			For Each filterCategoryVM In CurrentPatchFilter.FilterCategories
				If (filterCategoryVM.CategoryID <> 3 AndAlso filterCategoryVM.CategoryID <> 2 AndAlso filterCategoryVM.AllItemsSelected) Then
					categoryIDs.Add(filterCategoryVM.CategoryID)
				End If
			Next

			' ## A FILTER GROUP FOR A CATEGORY MEANS A VALUE WAS SELECTED ##

			Dim filterItems = New List(Of PatchingFilterItem)()

			' Only selected options contribute. Each one maps by category ID to one FilterType,
			' and for categories 1 to 6 the option's Value is passed through unchanged as text.
			For Each filterItemVM In CurrentPatchFilter.FilterOptions.Where(Function(f) f.IsSelected)
				Select Case filterItemVM.CategoryID
					Case 0
						' Category 0 packs two yes/no filters into one numeric Value.
						' Integer.Parse throws on non-numeric text, and numbers outside 0 to 3 add
						' nothing. For example, Value "3" yields BaselineHasWsus with "0".
						Select Case Integer.Parse(filterItemVM.Value)
							Case 0 'Has Pending Reboot
								filterItems.Add(New PatchingFilterItem() With {
									.FilterType = FilterType.PendingIsPending,
									.Value = "1"
								})
							Case 1 'Not Have Pending Reboot
								filterItems.Add(New PatchingFilterItem() With {
									.FilterType = FilterType.PendingIsPending,
									.Value = "0"
								})
							Case 2 'Has WSUS
								filterItems.Add(New PatchingFilterItem() With {
									.FilterType = FilterType.BaselineHasWsus,
									.Value = "1"
								})
							Case 3 'Does Not Have WSUS
								filterItems.Add(New PatchingFilterItem() With {
									.FilterType = FilterType.BaselineHasWsus,
									.Value = "0"
								})
						End Select

					Case 1 'Select Patch Group
						filterItems.Add(New PatchingFilterItem() With {
							.FilterType = FilterType.BaselineTypeId,
							.Value = filterItemVM.Value
						})

					' Categories 2 and 3 both filter by baseline ID, so options selected in both
					' add separate BaselineId entries.
					Case 2, 3 'Select Baseline
						filterItems.Add(New PatchingFilterItem() With {
							.FilterType = FilterType.BaselineId,
							.Value = filterItemVM.Value
						})
					Case 4 'Select Day of Week
						filterItems.Add(New PatchingFilterItem() With {
							.FilterType = FilterType.DayOfWeek,
							.Value = filterItemVM.Value
						})
					Case 5 'Select Time of Day
						filterItems.Add(New PatchingFilterItem() With {
							.FilterType = FilterType.HourOfDay,
							.Value = filterItemVM.Value
						})
					Case 6 'Select Time Frame
						filterItems.Add(New PatchingFilterItem() With {
							.FilterType = FilterType.TimeFrame,
							.Value = filterItemVM.Value
						})
				End Select
			Next

			' The node's Id is sent as text under a FilterType chosen by node type. For example, a
			' computer group node with Id 42 yields SiteID "42". Other node types add no scope
			' entry.
			Select Case Me.CurrentTreeItem.Type
				Case Enums.TreeViewType.PATCH_LOCATION 'Location
					filterItems.Add(New PatchingFilterItem() With {
						.FilterType = FilterType.LocationID,
						.Value = Me.CurrentTreeItem.Id.ToString()
					})

				Case Enums.TreeViewType.PATCH_COMPUTER_GROUP
					filterItems.Add(New PatchingFilterItem() With {
						.FilterType = FilterType.SiteID,
						.Value = Me.CurrentTreeItem.Id.ToString()
					})
				Case Enums.TreeViewType.COMPUTER, Enums.TreeViewType.PATCH_COMPUTER
					filterItems.Add(New PatchingFilterItem() With {
						.FilterType = FilterType.ComputerId,
						.Value = Me.CurrentTreeItem.Id.ToString()
					})
			End Select

			Return filterItems
		End Function

		Private Sub StatusItemsWork(sender As Object, e As DoWorkEventArgs)
			LoadStatusItems()
		End Sub

		Private Sub DeploymentStatsWork(sender As Object, e As DoWorkEventArgs)
			LoadDeploymentStats()
		End Sub

		Private Sub PatchComplianceListWork(sender As Object, e As DoWorkEventArgs)
			LoadGlobalPatchComplianceListView()
		End Sub

		''' <summary>
		''' The first run builds the severity bar view models; once CriticalSeverityBarViewModel
		''' exists, later runs reload them instead.
		''' </summary>
		Private Sub SeverityBarGraphsWork(sender As Object, e As DoWorkEventArgs)
			If CriticalSeverityBarViewModel Is Nothing Then
				LoadSeverityBarGraphs()
			Else
				ReLoadSeverityBarGraphs()
			End If
		End Sub

		''' <summary>
		''' Makes the same first-load versus reload choice, keyed on HighCVSSBarViewModel.
		''' </summary>
		Private Sub CvssBarGraphsWork(sender As Object, e As DoWorkEventArgs)
			If HighCVSSBarViewModel Is Nothing Then
				LoadCvssBarGraphs()
			Else
				ReLoadCvssBarGraphs()
			End If
		End Sub

#End Region

#Region " Events "

		''' <summary>
		''' Shared completion step for every section's worker. Each completion decrements the
		''' counter, and only the call that brings it to zero continues past the early return.
		''' </summary>
		Private Sub WorkDone(sender As Object, e As RunWorkerCompletedEventArgs)
			LogBackgroundEvent(String.Format("Call to WorkDone - done counter: {0}", _workNeededToBeDone))
			_workNeededToBeDone -= 1

			If _workNeededToBeDone <> 0 Then Return

			' The counter is reset to 6, matching the six completion handlers below, so the next
			' refresh round counts down from a full count. Adding or removing a section means
			' changing this value.
			_workNeededToBeDone = 6

			If ShowTimerResults Then
				_showOverlayAction.Invoke()
				' The dialog runs through the application dispatcher. Invoke blocks until it
				' closes, so the overlay stays up while it is shown. {0} is the line break reused
				' between entries.
				System.Windows.Application.Current.Dispatcher.Invoke(Sub()
						DialogService.ShowDialog(String.Format("Timer results:{0}{0}Loading severities section: {1}{0}Loading cvss section: {2}{0}Loading deployment section: {3}{0}Loading patch compliance list section: {4}{0}Loading patch list pages count: {5}{0}Loading current status section: {6}",
							vbCrLf, _loadBarGraphsWorkTime, _loadCvssBarGraphsWorkTime, _loadDeploymentStatsWorkTime,
							_loadPatchComplianceListWorkTime, _loadPatchPageCountWorkTime, _loadStatusItemsWorkTime), "", IDialogService.DialogButtons.OK, Nothing)
					End Sub)
				_hideOverlayAction.Invoke()
			End If

			If _handleLoadAction Then
				LogBackgroundEvent(String.Format("PatchDashboardStatsViewModel.WorkDone calling _hideLoadAction"))
				_hideLoadAction.Invoke()
			End If

		End Sub

		''' <summary>
		''' Each section handler runs WorkDone before signalling its own completion event, so
		''' anything waiting on that event sees the counter already updated.
		''' </summary>
		Private Sub LoadPatchComplianceListWorkDone(sender As Object, e As RunWorkerCompletedEventArgs)
			WorkDone(sender, e)
			Me._loadPatchComplianceListWorkCompleted.Set()
		End Sub

		Private Sub LoadStatusItemsWorkDone(sender As Object, e As RunWorkerCompletedEventArgs)
			WorkDone(sender, e)
			Me._loadStatusItemsWorkCompleted.Set()
		End Sub

		Private Sub LoadDeploymentStatsWorkDone(sender As Object, e As RunWorkerCompletedEventArgs)
			WorkDone(sender, e)
			Me._loadDeploymentStatsWorkCompleted.Set()
		End Sub

		Private Sub LoadSeverityBarGraphsWorkDone(sender As Object, e As RunWorkerCompletedEventArgs)
			WorkDone(sender, e)
			Me._loadSeverityBarGraphsWorkCompleted.Set()
		End Sub

		Private Sub LoadCvssBarGraphsWorkDone(sender As Object, e As RunWorkerCompletedEventArgs)
			WorkDone(sender, e)
			Me._loadCvssBarGraphsWorkCompleted.Set()
		End Sub

		Private Sub LoadPatchPageCountWorkDone(sender As Object, e As RunWorkerCompletedEventArgs)
			WorkDone(sender, e)
			Me._loadPatchPageCountWorkCompleted.Set()
		End Sub

#End Region

#Region " Overview Status Bar "

		''' <summary>
		''' Fills the seven status bar items, each holding a current total and its change against
		''' the history table. For example, DaytimePatching summing to 12 now and 9 in history gives
		''' a value of 12 with a change of 3.
		''' </summary>
		Private Sub LoadStatusItems()
			Dim startDate = DateTime.Now

			' Loads status bar items
			Try
				' Get all raw items
				Dim stats = Me.FilterComputerPatchingStats(GetUnitOfWork().ComputerPatchingStats.GetAll()).ToList()
				' History goes through its own filter method, matching how the current stats are
				' filtered, before being summed. If no history rows remain, each change equals its
				' total.
				Dim statsHistory = Me.FilterComputerPatchingStatsHistory(GetUnitOfWork().ComputerPatchingStatsHistory.GetAll()).ToList()

				If stats.Count > 0 Then
					' Calculate totals
					Dim total As Integer = stats.Sum(Function(cps) cps.DaytimePatching)
					Dim historyTotal = statsHistory.Sum(Function(cps) cps.DaytimePatching)
					DaytimePatchingVM = New PatchStatusItemViewModel(total, "Daytime Patching", total - historyTotal)

					total = stats.Sum(Function(cps) cps.JobsRunning)
					historyTotal = statsHistory.Sum(Function(cps) cps.JobsRunning)
					JobsRunningVM = New PatchStatusItemViewModel(total, "Jobs Running", total - historyTotal)

					total = stats.Sum(Function(cps) cps.NoPatchInventory)
					historyTotal = statsHistory.Sum(Function(cps) cps.NoPatchInventory)
					NoPatchInventoryVM = New PatchStatusItemViewModel(total, "No Patch Inventory", total - historyTotal)

					total = stats.Sum(Function(cps) cps.PendingReboot)
					historyTotal = statsHistory.Sum(Function(cps) cps.PendingReboot)
					PendingRebootVM = New PatchStatusItemViewModel(total, "Pending Reboot", total - historyTotal)

					total = stats.Sum(Function(cps) cps.WSUSEnabled)
					historyTotal = statsHistory.Sum(Function(cps) cps.WSUSEnabled)
					WSUSEnabledVM = New PatchStatusItemViewModel(total, "WSUS Enabled", total - historyTotal)

					total = stats.Sum(Function(cps) cps.OutOfDateWUA)
					historyTotal = statsHistory.Sum(Function(cps) cps.OutOfDateWUA)
					OutOfDateWUAVM = New PatchStatusItemViewModel(total, "Out of Date WUA", total - historyTotal)

					total = stats.Sum(Function(cps) cps.MissingBaseline)
					historyTotal = statsHistory.Sum(Function(cps) cps.MissingBaseline)
					MissingBaselinesVM = New PatchStatusItemViewModel(total, "Missing Baselines", total - historyTotal)
				Else
					' With no matching current stats, compliance shows "NA" and every item is
					' zeroed, even if history rows exist.
					CompliancePercent = "NA"
					DaytimePatchingVM = New PatchStatusItemViewModel(0, "Daytime Patching", 0)
					JobsRunningVM = New PatchStatusItemViewModel(0, "Jobs Running", 0)
					NoPatchInventoryVM = New PatchStatusItemViewModel(0, "No Patch Inventory", 0)
					PendingRebootVM = New PatchStatusItemViewModel(0, "Pending Reboot", 0)
					WSUSEnabledVM = New PatchStatusItemViewModel(0, "WSUS Enabled", 0)
					OutOfDateWUAVM = New PatchStatusItemViewModel(0, "Out of Date WUA", 0)
					MissingBaselinesVM = New PatchStatusItemViewModel(0, "Missing Baselines", 0)
				End If
			Catch ex As Exception
				' Errors are logged and shown, and items already replaced before the failure keep
				' their new values. The timing below is still recorded.
				modPatch.LogExceptionAndShowMessage("Loading status items", ex, _showOverlayAction, _hideOverlayAction, DialogService)
			End Try

			' Elapsed time is kept as text for the timer results dialog in WorkDone.
			_loadStatusItemsWorkTime = (DateTime.Now - startDate).ToString()
			LogBackgroundEvent(String.Format("_loadStatusItemsWorkTime: {0}", _loadStatusItemsWorkTime))
		End Sub

#End Region

	End Class
End Namespace
