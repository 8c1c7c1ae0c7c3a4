' Backs a tile that shows monitor state counts for one computer. SetProperties stamps the access
' time and calls RefreshProperties, which fills a per-computer cache of counts from the repo. It
' then builds a fresh StateDataPointsViewModel from the cached counts and sets the total and
' data-collecting counts. Clicks on the inner data points view model are re-raised as this tile's
' DataPointClicked event. The property setter moves that subscription whenever the inner view
' model is replaced.
Imports System.Collections.Concurrent
Imports System.Threading
Imports IxbeDor.Classes
Imports IxbeDor.Controls.MonitorTile.Classes
Imports IxbeDor.Controls.MonitorTile.Interfaces
Imports IxbeDor.Controls.MonitorTile.ViewModels
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Interfaces.Models
Imports MireVia.ComputerScreen.Interfaces.Repos
Imports MireVia.ComputerScreen.Models
Imports MireVia.ComputerScreen.Repos
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports EvvaLin.Data.Access.Interfaces
Imports MireVia.EvvaLinConnection

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
    Public Class MonitorsNormalDataTileViewModel
        Inherits ComputerScreenNormalDataTileViewModelBase
        Private _repo As IMonitorNormalTileRepo = Nothing
        ''' <summary>
        ''' Starts with all-zero counts so the tile has something to bind to before the first load.
        ''' </summary>
        Private _dataPointsViewModel As IStateDataPointsViewModel = New StateDataPointsViewModel(0, 0, 0, 0)
        Private _totalMonitorCount As Integer
        Private _dataCollectingMonitorCount As Integer
        ''' <summary>
        ''' Cache of counts keyed by computer object id. An entry is written once and replaced only
        ''' when a refresh asks for new data.
        ''' </summary>
        Private _monitorStateCounts As New ConcurrentDictionary(Of Integer, IMonitorStateCounts)

        Public Sub New(ByVal generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(generalComputerInfo, unitOfWorkFactory, dialogService)
            Repo = New MonitorNormalTileRepo(New EvvaLinConnectionFactory)
            ' A field initializer does not run the property setter, so the first view model's
            ' click event is hooked here by hand.
            AddHandler _dataPointsViewModel.DataPointClicked, AddressOf HandleDataPointsViewModel_DataPointClicked
        End Sub

        Private Property Repo As IMonitorNormalTileRepo
            Get
                Return _repo
            End Get
            Set(ByVal value As IMonitorNormalTileRepo)
                SetProperty(_repo, value, "Repo")
            End Set
        End Property

        Private Overloads ReadOnly Property Guid As Guid
            Get
                Return IxbeDor.Classes.Constants.MonitorsTileGUID
            End Get
        End Property

        Public Property DataPointsViewModel As IStateDataPointsViewModel
            Get
                Return _dataPointsViewModel
            End Get
            Set(ByVal value As IStateDataPointsViewModel)
                ' Unhooks the old instance before replacing it, so a discarded view model no
                ' longer forwards clicks to this tile.
                If _dataPointsViewModel IsNot Nothing Then
                    RemoveHandler _dataPointsViewModel.DataPointClicked, AddressOf HandleDataPointsViewModel_DataPointClicked
                End If
                SetProperty(_dataPointsViewModel, value, "DataPointsViewModel")
                ' The guard lets the property be set to Nothing without subscribing to anything.
                If _dataPointsViewModel IsNot Nothing Then
                    AddHandler _dataPointsViewModel.DataPointClicked, AddressOf HandleDataPointsViewModel_DataPointClicked
                End If
            End Set
        End Property

        Public Property TotalMonitorCount As Integer
            Get
                Return _totalMonitorCount
            End Get
            Set(ByVal value As Integer)
                SetProperty(_totalMonitorCount, value, "TotalMonitorCount")
            End Set
        End Property

        Public Property DataCollectingMonitorCount As Integer
            Get
                Return _dataCollectingMonitorCount
            End Get
            Set(ByVal value As Integer)
                SetProperty(_dataCollectingMonitorCount, value, "DataCollectingMonitorCount")
            End Set
        End Property

        Public Event DataPointClicked As EventHandler(Of StateDataPointClickedEventArgs)

        Private Sub HandleDataPointsViewModel_DataPointClicked(sender As Object, e As StateDataPointClickedEventArgs)
            OnDataPointClicked(e)
        End Sub

        Private Sub OnDataPointClicked(e As StateDataPointClickedEventArgs)
            RaiseEvent DataPointClicked(Me, e)
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            ' Going through the property runs its setter, which unhooks the click handler before
            ' the base disposal.
            DataPointsViewModel = Nothing
            MyBase.Dispose(disposing)
        End Sub

        Protected Overrides Async Function SetProperties(Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            ' Stamped before the fetch, so it records the attempt even if the refresh throws.
            DataAccessDate = DateTime.Now
            Try
                Await RefreshProperties(ObjectId, getNewData, ignoreThrottle)
                Dim monStates As IMonitorStateCounts = Nothing

                ' If the cache has no entry, or the entry is Nothing, the displayed values are
                ' left as they were.
                If _monitorStateCounts.TryGetValue(ObjectId, monStates) Then
                    If monStates IsNot Nothing Then
                        ' A new instance replaces the old one, and the setter rewires the click
                        ' handler to it. The counts are passed in the order fail, warning,
                        ' success, installing.
                        DataPointsViewModel = New StateDataPointsViewModel(monStates.FailCount, monStates.WarningCount, monStates.SuccessCount, monStates.InstallingCount)
                        TotalMonitorCount = monStates.TotalCount
                        DataCollectingMonitorCount = monStates.DataCollectingCount
                    End If
                End If
            Catch ex As Exception
                ' Errors from the fetch or the updates are logged and swallowed, so a refresh
                ' never throws to its caller.
                UtilityMethods.LogException("MonitorsNormalTile.SetProperties", ex, False)
            End Try
        End Function

        Private Async Function RefreshProperties(computerObjectId As Integer, Optional getNewData As Boolean = False, Optional ignoreThrottle As Boolean = False) As Task
            If Repo Is Nothing Then
                ' With no repo, zero counts are cached. GetOrAdd leaves any existing entry for
                ' this computer untouched.
                _monitorStateCounts.GetOrAdd(computerObjectId, New MonitorStateCounts(0, 0, 0, 0, 0, 0))
                Return
            End If

            ' Monitor states seldom change quickly, so each computer's counts are fetched once into
            ' this tile's cache, and again only when getNewData asks for fresh data.
            If Not _monitorStateCounts.ContainsKey(computerObjectId) Then
                ' If another call adds this key while the fetch is awaited, GetOrAdd keeps that
                ' entry and drops this result.
                _monitorStateCounts.GetOrAdd(computerObjectId, Await Repo.GetStateCountsAsync(computerObjectId))
            Else
                If getNewData Then
                    ' The comparison value is read after the await, so the update succeeds unless
                    ' the entry changes between that read and the swap.
                    _monitorStateCounts.TryUpdate(computerObjectId, Await Repo.GetStateCountsAsync(computerObjectId), _monitorStateCounts(computerObjectId))
                End If
            End If
        End Function

    End Class
End Namespace
