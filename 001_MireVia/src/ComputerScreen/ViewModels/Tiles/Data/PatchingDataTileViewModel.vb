Imports IxbeDor.Classes
Imports IxbeDor.Integrations.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized
Imports MireVia.Localization
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor.Services
Imports System.Windows.Input
Imports IxbeDor

Namespace ComputerScreen.ViewModels.Tiles.Data
    ''' <summary>
    ''' Patching tile. It creates its minimized, normal and maximized view models on first use and
    ''' forwards sort clicks from the normal view to the maximized view.
    ''' </summary>
    Public Class PatchingDataTileViewModel
        Inherits ComputerScreenDTVMBase

        Private _normalTileSortCommand As ICommand = New RelayCommand(AddressOf NormalTileSortAction, Nothing, Nothing, False, Nothing)

        Public Overrides ReadOnly Property Guid As Guid
            Get
                Return IxbeDor.Classes.Constants.PatchingTileGUID
            End Get
        End Property

        ''' <summary>
        ''' Handles the tile's three main options for minimized, normal, and maximized
        ''' </summary>
        Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(LocalizationService.Instance.GetString("PatchingTile", "PatchingTileTitle", True), IxbeDor.Classes.Constants.DataTileType.Status, IxbeDor.Classes.Constants.DataTileCategory.Operations, IxbeDor.Classes.Constants.Icons.DT_Patching, generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        ''' <summary>
        ''' The minimized datatile view that goes with this Tile
        ''' </summary>
        Public Overrides ReadOnly Property MinimizedViewModel As IDataTileStateViewModel
            Get
                If _minimizedViewModel Is Nothing Then
                    ' Built once and then reused, so every switch to this state shows the same
                    ' instance.
                    _minimizedViewModel = New Minimized.PatchingMinimizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                End If
                Return _minimizedViewModel
            End Get
        End Property

        ''' <summary>
        ''' The normal datatile view that goes with this Tile
        ''' </summary>
        Public Overrides ReadOnly Property NormalViewModel As IDataTileStateViewModel
            Get
                If _normalViewModel Is Nothing Then
                    _normalViewModel = New Normal.PatchingNormalDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                End If
                Return _normalViewModel
            End Get
        End Property

        ''' <summary>
        ''' The maximized datatile view that goes with this Tile
        ''' </summary>
        Public Overrides ReadOnly Property MaximizedViewModel As IDataTileStateViewModel
            Get
                If _maximizedViewModel Is Nothing Then
                    _maximizedViewModel = New Maximized.PatchingMaximizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                End If
                Return _maximizedViewModel
            End Get
        End Property

        ''' <summary>
        ''' The documentation link for this tile that will be opened by the help button.
        ''' </summary>
        Public Overrides ReadOnly Property DataTileDocumentationLink As String
            Get
                Return "https://docs.example/?cid=Patching&psa=1"
            End Get
        End Property

        ''' <summary>
        ''' Normal tile sort command for patches tab
        ''' </summary>
        Public ReadOnly Property NormalTileSortCommand As ICommand
            Get
                Return _normalTileSortCommand
            End Get
        End Property

        ''' <summary>
        ''' Passes the click on normal tile item to the max view
        ''' </summary>
        ''' <param name="prop"></param>
        Private Sub NormalTileSortAction(prop As Object)
            ' The getter creates the maximized view model when it is missing, so a sort click
            ' builds it even if the full view was never opened.
            If MaximizedViewModel IsNot Nothing Then
                Dim patchingMaximizedVm As Maximized.PatchingMaximizedDataTileViewModel = CType(MaximizedViewModel, Maximized.PatchingMaximizedDataTileViewModel)
                ' The sort is applied before the load command runs and before the state switches,
                ' so the full view opens already sorted.
                patchingMaximizedVm.NormalTileSortAction(prop)
                patchingMaximizedVm.PatchLoadCommand.Execute(4)
                State = IxbeDor.Classes.Constants.DataTileState.Maximized
            End If
        End Sub
        ''' <summary>
        ''' Uses IsVisible rather than IsAccessible, so on other systems the tile is hidden.
        ''' </summary>
        Public Overrides Sub CheckAccessibility()
            ' Patching requires Windows
            IsVisible = GeneralComputerInfo.IsWindows
        End Sub
    End Class
End Namespace
