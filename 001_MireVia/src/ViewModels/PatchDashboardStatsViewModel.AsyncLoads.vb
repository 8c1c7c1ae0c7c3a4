' Starts the patch dashboard's data loads away from the caller's thread and counts the ones still
' in flight. Each loader raises its own counter and calls UpdateIsAnythingAsyncLoadingProperty
' before the work starts. It lowers the counter and calls it again once the work ends, so the
' shared busy state is recomputed at both edges of every load. Most loaders hand a synchronous
' method to Task.Run, while the CVSS loader awaits an async query and builds its three bar view
' models itself. Errors go to LogExceptionAndShowMessage with the overlay actions and
' DialogService, and PatchDeploymentStatsViewModel carries one stage's counts, pie chart and
' empty-state visibility.
Imports System.Threading.Tasks
Imports EvvaLin.Business.Patch
Imports EvvaLin.Business.Patch.Services
Imports EvvaLin.Data.Access
Imports EvvaLin.Data.Access.Models
Imports EvvaLin.Library
Imports EvvaLin.Library.Interfaces
Imports IxbeDor
Imports MireVia.modTypes

Namespace ViewModels
Partial Public Class PatchDashboardStatsViewModel
    Inherits ViewModelBase

    ''' <summary>
    ''' Signature for a parameterless notification that some work has finished.
    ''' </summary>
    Public Delegate Sub WorkCompleteEventHandler()

    ''' <summary>
    ''' Signature for a pie-slice click, passing the stage and section strings of the clicked slice.
    ''' </summary>
    Public Delegate Sub PiePieceClickedEventHandler(stage As String, section As String)

    ''' <summary>
    ''' Lets a caller name the property with a lambda such as Function() SuccessCount instead of a
    ''' string. The member name is read from the expression body, so a lambda whose body is not a
    ''' plain member access fails the DirectCast with InvalidCastException.
    ''' </summary>
    Private Overloads Function SetProperty(Of T)(ByRef field As T, value As T, propertyExpression As System.Linq.Expressions.Expression(Of Func(Of T))) As Boolean
        Return SetProperty(field, value, DirectCast(propertyExpression.Body, System.Linq.Expressions.MemberExpression).Member.Name)
    End Function

    Protected Async Function LoadDeploymentStatsAsync() As Task
        Try

            ' The counter is raised before the Await, so the busy state is already updated by the
            ' time control returns to the caller.
            _asyncDeploymentStatsLoadingCount += 1
            UpdateIsAnythingAsyncLoadingProperty()
            AreDeploymentStatsLoading = True
            ' LoadDeploymentStats runs on a thread-pool thread, and an exception it throws
            ' surfaces here at the Await and lands in the Catch.
            Await Task.Run(AddressOf LoadDeploymentStats)

        Catch ex As Exception
            modPatch.LogExceptionAndShowMessage("LoadDeploymentStatsAsync", ex, _showOverlayAction, _hideOverlayAction, DialogService)


        Finally
            ' Finally runs whether the load succeeded or threw, so the counter raised above is
            ' lowered exactly once per call.
            AreDeploymentStatsLoading = False
            _asyncDeploymentStatsLoadingCount -= 1
            UpdateIsAnythingAsyncLoadingProperty()
        End Try
    End Function

    Protected Async Function LoadSeverityBarGraphsAsync() As Task
        Try

            IsSeverityGridLoading = True
            _asyncSeverityGridLoadingCount += 1
            UpdateIsAnythingAsyncLoadingProperty()
            Await Task.Run(AddressOf LoadSeverityBarGraphs)

        Catch ex As Exception
            modPatch.LogExceptionAndShowMessage("LoadSeverityBarGraphsAsync", ex, _showOverlayAction, _hideOverlayAction, DialogService)

        Finally
            IsSeverityGridLoading = False
            _asyncSeverityGridLoadingCount -= 1
            UpdateIsAnythingAsyncLoadingProperty()
        End Try
    End Function

    ''' <summary>
    ''' The counter goes up before the query and comes down after the Try block, so it is lowered
    ''' whether the query succeeds or fails, because the Catch shows the error and does not rethrow.
    ''' </summary>
    Protected Async Function LoadCVSSBarGraphsAsync() As Task

        ' Load the CVSS info
        If Me.IsCVSSGridLoading = False Then
            Me.IsCVSSGridLoading = True
        End If
        _asyncCvssGridLoadingCount += 1
        UpdateIsAnythingAsyncLoadingProperty()
        Try
            Dim filterItems = GetFilterItems()
            ' The query is awaited directly rather than wrapped in Task.Run, and its filter items
            ' come from GetFilterItems.
            Dim stats = Await GetUnitOfWork.HotfixComplianceData.GetCVSSStats(filterItems)
            ' Each bar's percentage is installed * 100 / total, rounded with Math.Round's default
            ' round-half-to-even: 3 of 7 gives 42.857 and shows 43, and 1 of 8 gives 12.5 and
            ' shows 12. A total of 0 yields 0 instead of dividing by zero.
            HighCVSSBarViewModel = New PatchGraphBarViewModel(If(stats.HighTotal > 0, CInt(Math.Round(CDbl(stats.HighInstalled * 100) / CDbl(stats.HighTotal))), 0), "High (10.0-7.0)", modEnums.ComplianceSeverities.CVSSHigh)
            MediumCVSSBarViewModel = New PatchGraphBarViewModel(If(stats.MediumTotal > 0, CInt(Math.Round(CDbl(stats.MediumInstalled * 100) / CDbl(stats.MediumTotal))), 0), "Medium (6.9-4.0)", modEnums.ComplianceSeverities.CVSSMedium)
            LowCVSSBarViewModel = New PatchGraphBarViewModel(If(stats.LowTotal > 0, CInt(Math.Round(CDbl(stats.LowInstalled * 100) / CDbl(stats.LowTotal))), 0), "Low (3.9-0.0)", modEnums.ComplianceSeverities.CVSSLow)
            modUtil.LogBackgroundEvent($"LoadCVSSStatus Completed - setting IsCVSSGridLoading to false")
            ' The flag is cleared here and again in the Catch, so the grid stops showing as
            ' loading whichever way the query ends.
            IsCVSSGridLoading = False

        Catch ex As Exception
            IsCVSSGridLoading = False
            modPatch.LogExceptionAndShowMessage("LoadCVSSBarGraphsAsync", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        End Try

        _asyncCvssGridLoadingCount -= 1
        UpdateIsAnythingAsyncLoadingProperty()

    End Function

    ''' <summary>
    ''' Unlike the other loaders, this one has no per-section loading flag, so only its counter
    ''' feeds the shared busy state.
    ''' </summary>
    Protected Async Function LoadPatchComplianceListAsync() As Task
        Try

            _asyncPatchComplianceCount += 1
            UpdateIsAnythingAsyncLoadingProperty()
            Await Task.Run(AddressOf LoadGlobalPatchComplianceListView)


        Catch ex As Exception
            modPatch.LogExceptionAndShowMessage("LoadPatchComplianceListAsync", ex, _showOverlayAction, _hideOverlayAction, DialogService)

        Finally
            _asyncPatchComplianceCount -= 1
            UpdateIsAnythingAsyncLoadingProperty()
        End Try
    End Function

    ''' <summary>
    ''' Follows the same counter pattern as the other loaders, running DoPatchPageCountWork on the
    ''' thread pool under _asyncPatchLoadingCount.
    ''' </summary>
    Protected Async Function LoadPatchPageCountAsync() As Task
        Try

            _asyncPatchLoadingCount += 1
            UpdateIsAnythingAsyncLoadingProperty()
            Await Task.Run(AddressOf DoPatchPageCountWork)

        Catch ex As Exception
            modPatch.LogExceptionAndShowMessage("LoadPatchPageCountAsync", ex, _showOverlayAction, _hideOverlayAction, DialogService)
        Finally
            _asyncPatchLoadingCount -= 1
            UpdateIsAnythingAsyncLoadingProperty()
        End Try
    End Function

End Class

''' <summary>
''' Holds the success, failed and not-attempted counts of one deployment stage, together with its
''' pie chart and label, for binding.
''' </summary>
Public Class PatchDeploymentStatsViewModel
    Inherits ViewModelBase
    Private _successCount As Integer
    Public Property SuccessCount() As Integer
        Get
            Return _successCount
        End Get
        Set(ByVal value As Integer)
            SetProperty(_successCount, value)
        End Set
    End Property

    Private _failedCount As Integer
    Public Property FailedCount() As Integer
        Get
            Return _failedCount
        End Get
        Set(ByVal value As Integer)
            SetProperty(_failedCount, value)
        End Set
    End Property

    Private _notAttemptedCount As Integer
    Public Property NotAttemptedCount() As Integer
        Get
            Return _notAttemptedCount
        End Get
        Set(ByVal value As Integer)
            SetProperty(_notAttemptedCount, value)
        End Set
    End Property

    Private _pieChartViewModel As PieChartViewModel
    Public Property PieChartViewModel As PieChartViewModel
        Get
            Return _pieChartViewModel
        End Get
        Set(ByVal value As PieChartViewModel)
            SetProperty(_pieChartViewModel, value)
        End Set
    End Property

    Private _stageText As String
    Public Property StageText As String
        Get
            Return _stageText
        End Get
        Set(ByVal value As String)
            SetProperty(_stageText, value)
        End Set
    End Property
    Private _stageCountText As String
    Public Property StageCountText As String
        Get
            Return _stageCountText
        End Get
        Set(ByVal value As String)
            SetProperty(_stageCountText, value)
        End Set
    End Property

    ''' <summary>
    ''' Starts Collapsed, and only the constructor makes it Visible, when the stage has no counts at
    ''' all.
    ''' </summary>
    Private _disabledGridVisibility As System.Windows.Visibility = System.Windows.Visibility.Collapsed
    Public Property DisabledGridVisibility As System.Windows.Visibility
        Get
            Return _disabledGridVisibility
        End Get
        Set(ByVal value As System.Windows.Visibility)
            SetProperty(_disabledGridVisibility, value)
        End Set
    End Property


    Public Sub New(successCount As Integer, failedCount As Integer, notAttemptedCount As Integer, pieChartVM As PieChartViewModel, stageText As String, totalCount As Integer)
        Me.SuccessCount = successCount
        Me.FailedCount = failedCount
        Me.NotAttemptedCount = notAttemptedCount
        Me.PieChartViewModel = pieChartVM
        Me.StageText = stageText


        ' An empty stage shows the disabled grid: counts 0, 0, 0 sum to 0 and make it Visible,
        ' while 2, 0, 1 leave it Collapsed.
        If successCount + failedCount + notAttemptedCount = 0 Then
            Me.DisabledGridVisibility = System.Windows.Visibility.Visible
        End If


    End Sub
End Class
End Namespace
