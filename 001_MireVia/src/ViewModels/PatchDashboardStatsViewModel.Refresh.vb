' Reloads the patch dashboard statistics in one of two modes chosen by My.Settings.FeatureBranch.
' In the first mode, Task-based loaders run in parallel. In the second, BackgroundWorker instances
' are started side by side. RefreshAction records the selected tree item or filter and then
' reloads everything. The compliance-date and sort actions reload only the compliance list, the
' graphs, or both. Each async loader raises its loading flag and counter before running and lowers
' them in Finally, so UpdateIsAnythingAsyncLoadingProperty reflects work still in flight.
Imports IxbeDor
Imports System.Runtime.CompilerServices
Imports DevExpress.Xpf.Grid
Imports MireVia.Windows
Imports MireVia.Interop

Namespace ViewModels
Partial Public Class PatchDashboardStatsViewModel
    Inherits ViewModelBase

#Region "Public Functions"
    ''' <summary>
    ''' The caller cannot await this Async Sub, so every exception is caught and shown here. If prop
    ''' is neither type checked below, the current selection stays unchanged and the refresh still
    ''' runs.
    ''' </summary>
    Public Async Sub RefreshAction(prop As Object, Optional HandleLoadAction As Boolean = True)
        Try
            ' Stored in a field so the FeatureBranch path below can decide whether to hide the
            ' load indicator.
            Me._handleLoadAction = HandleLoadAction

            LogBackgroundEvent("Call to PatchDashboardStatsViewModel.RefreshAction")

            If TypeOf prop Is LTTreeViewItem Then
                Me.CurrentTreeItem = prop
            ElseIf TypeOf prop Is PatchUserFilterViewModel Then
                Me.CurrentPatchFilter = prop
            End If

            If My.Settings.FeatureBranch Then

                If Me._handleLoadAction Then
                    ' Hides the load indicator before loading starts, but only when the caller
                    ' passed True.
                    Me._hideLoadAction.Invoke()
                End If

                SetLoadingVariables()

                ' Awaited first, so the data loaders start only after the settings reload has
                ' finished.
                Await PatchManagerSettingsRepository.Instance.ReloadSettingsAsync()
                Await UpdateViewModelDataAsync()

            Else
                ' Run all background workers if not busy
                If Not Me._loadStatusItemsWork.IsBusy AndAlso Not Me._loadDeploymentStatsWork.IsBusy AndAlso Not Me._loadSeverityBarGraphsWork.IsBusy AndAlso Not Me._loadCvssBarGraphsWork.IsBusy AndAlso Not Me._loadPatchComplianceListWork.IsBusy Then
                    ' Reached only when none of the five workers is busy; otherwise this refresh
                    ' is dropped rather than queued.
                    Me._workNeededToBeDone = 6
                    Me._loadStatusItemsWork.RunWorkerAsync()
                    Me._loadDeploymentStatsWork.RunWorkerAsync()
                    Me._loadSeverityBarGraphsWork.RunWorkerAsync()
                    Me._loadCvssBarGraphsWork.RunWorkerAsync()
                    Me._loadPatchComplianceListWork.RunWorkerAsync()
                End If
            End If

        Catch ex As Exception
            LogExceptionAndShowMessage("Refreshing dashboard stats", ex, Me._showOverlayAction, Me._hideOverlayAction, Me.DialogService)
            ' Uses the parameter rather than the field, so the indicator is hidden according to
            ' this call's argument.
            If HandleLoadAction Then
                Me._hideLoadAction.Invoke()
            End If
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Handles the change-complianceDate action.
    ''' </summary>
    ''' <param name="prop"></param>
    Private Async Sub ComplianceCurrentAction(prop As Object)
        Try
            ' In the Task path the three loads run concurrently and are awaited together. The
            ' other path starts the workers one after another, waiting on each in turn.
            If My.Settings.FeatureBranch Then
                Await UpdateComplianceDataAndGraphsAsync()
            Else
                Me._workNeededToBeDone = 10

                ' RunWorkerAsync throws InvalidOperationException on a busy BackgroundWorker, so
                ' this awaits, without blocking the calling thread, until the earlier run is no
                ' longer busy. The same rule holds for the two waits below.
                While Me._loadPatchComplianceListWork.IsBusy
                    Await Task.Delay(1)
                End While
                Me._loadPatchComplianceListWork.RunWorkerAsync()

                While Me._loadSeverityBarGraphsWork.IsBusy
                    Await Task.Delay(1)
                End While
                Me._loadSeverityBarGraphsWork.RunWorkerAsync()

                While Me._loadCvssBarGraphsWork.IsBusy
                    Await Task.Delay(1)
                End While
                Me._loadCvssBarGraphsWork.RunWorkerAsync()
            End If
        Catch ex As Exception
            LogExceptionAndShowMessage("Changing compliance date to all", ex, Me._showOverlayAction, Me._hideOverlayAction, Me.DialogService)
        End Try
    End Sub


    ''' <summary>
    ''' Handles the change-patchSortCompliance-action.
    ''' </summary>
    ''' <param name="prop">The <see cref="CurrentPatchSort">prop</see></param>
    Private Async Sub PatchSortComplianceAction(prop As Object)
        Me.PatchSortOptionsVisible = False

        ' The sort only switches from Name to Compliance. If Compliance is already current, the
        ' options panel still closes but nothing is reloaded.
        If Me._currentPatchSort <> modEnums.PatchSortOptions.Name Then
            Return
        End If

        Me._currentPatchSort = modEnums.PatchSortOptions.Compliance

        If My.Settings.FeatureBranch Then
            Await UpdateComplianceDataOnlyAsync()
        Else

            ' The load indicator is shown only in the worker path; the Task path does not show it
            ' here.
            Me._showLoadAction.Invoke()

            ' This awaits, without blocking, until any running compliance load is no longer
            ' busy, because a busy worker cannot be started again.
            While Me._loadPatchComplianceListWork.IsBusy
                Await Task.Delay(1)
            End While

            Me._workNeededToBeDone = 2
            Me._loadPatchComplianceListWork.RunWorkerAsync()
        End If

    End Sub

    Public Async Function UpdateViewModelDataAsync() As Task
        ' The decrement after the Try block always runs because the Catch swallows every failure,
        ' so the count stays balanced.
        Me.InternalSyncProcessingCount += 1

        Try
            ' The page count is loaded before, not alongside, the five parallel loads.
            Await LoadPatchPageCountAsync()
            ' If several loaders fail, Await rethrows only the first exception, so the log holds
            ' just that message.
            Await Task.WhenAll(
                LoadStatusItemsAsync(),
                LoadDeploymentStatsAsync(),
                LoadSeverityBarGraphsAsync(),
                LoadCVSSBarGraphsAsync(),
                LoadPatchComplianceListAsync()
            )
        Catch ex As Exception
            LogBackgroundEvent($"Error in UpdateViewModelDataAsync: {ex.Message}")
        End Try

        Me.InternalSyncProcessingCount -= 1
    End Function

    Public Async Function UpdateComplianceDataAndGraphsAsync() As Task
        ' All three tasks are started before any is awaited, so they run concurrently.
        Dim loadPatchComplianceListTask As Task = LoadPatchComplianceListAsync()
        Dim loadSeverityGraphsTask As Task = LoadSeverityBarGraphsAsync()
        Dim loadCvssBarGraphsTask As Task = LoadCVSSBarGraphsAsync()
        Await Task.WhenAll(loadPatchComplianceListTask, loadSeverityGraphsTask, loadCvssBarGraphsTask)
    End Function
    Public Async Function UpdateComplianceDataOnlyAsync() As Task
        Await LoadPatchComplianceListAsync()
    End Function

#Region " Status Items "
    Protected Async Function LoadStatusItemsAsync() As Task
        Dim start As Date = Date.Now()
        Try
            ' The counter tracks overlapping calls, while the flag drives the status-items
            ' indicator.
            Me._asyncStatusItemsLoadingCount += 1
            Me.AreStatusItemsLoading = True
            Me.UpdateIsAnythingAsyncLoadingProperty()
            ' LoadStatusItems runs on the thread pool, keeping the calling thread free while it
            ' works.
            Await Task.Run(Sub()
                               Me.LoadStatusItems()
                           End Sub)
        Catch ex As Exception
            LogExceptionAndShowMessage("LoadStatusItemsAsync", ex, Me._showOverlayAction, Me._hideOverlayAction, Me.DialogService)
        Finally
            ' Runs in Finally, so the flag and counter are reset even when the load throws.
            Me.AreStatusItemsLoading = False
            Me._asyncStatusItemsLoadingCount -= 1
            Me.UpdateIsAnythingAsyncLoadingProperty()
        End Try
    End Function

#End Region

End Class
End Namespace
