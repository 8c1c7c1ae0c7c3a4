Imports IxbeDor.Classes
Imports IxbeDor.Integrations.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Minimized
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Normal
Imports MireVia.Localization
Imports IxbeDor.Services
Imports EvvaLin.Data.Access.Interfaces
Imports System.Windows.Input
Imports IxbeDor

Namespace ComputerScreen.ViewModels.Tiles.Data
    ''' <summary>
    ''' Processes tile. Header shortcuts open the maximized view with the top three CPU or memory
    ''' processes selected.
    ''' </summary>
    Public Class ProcessesDataTileViewModel
        Inherits ComputerScreenDTVMBase

        Private _selectTopThreeCpuCommand As ICommand = New RelayCommand(AddressOf SelectTopThreeCpuAction, Nothing, Nothing, False, Nothing)
        Private _selectTopThreeMemoryCommand As ICommand = New RelayCommand(AddressOf SelectTopThreeMemoryAction, Nothing, Nothing, False, Nothing)

        ''' <summary>
        ''' Handles the tile's three main options for minimized, normal, and maximized
        ''' </summary>
        Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(LocalizationService.Instance.GetString("ProcessesTile", "ProcessesTileTitle", True), IxbeDor.Classes.Constants.DataTileType.Status, IxbeDor.Classes.Constants.DataTileCategory.Assets, IxbeDor.Classes.Constants.Icons.DT_Process, generalComputerInfo, unitOfWorkFactory, dialogService)
            ' Set after the base constructor has run, so this value replaces whatever the base
            ' assigned to _refreshOnMaximized.
            _refreshOnMaximized = True
        End Sub

        Public Overrides ReadOnly Property Guid As Guid
            Get
                Return IxbeDor.Classes.Constants.ProcessesTileGUID
            End Get
        End Property

        ''' <summary>
        ''' The minimized datatile view that goes with this Tile
        ''' </summary>
        Public Overrides ReadOnly Property MinimizedViewModel As IDataTileStateViewModel
            Get
                If _minimizedViewModel Is Nothing Then
                    _minimizedViewModel = New ProcessesMinimizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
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
                    _normalViewModel = New ProcessesNormalDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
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
                    _maximizedViewModel = New ProcessesMaximizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                End If
                Return _maximizedViewModel
            End Get
        End Property

        ''' <summary>
        ''' The documentation link for this tile that will be opened by the help button.
        ''' </summary>
        Public Overrides ReadOnly Property DataTileDocumentationLink As String
            Get
                Return "https://docs.example/?cid=Processes&psa=1"
            End Get
        End Property

        ''' <summary>
        ''' Gets the Tiles header command for selecting the top three CPU processes in the maximized view.
        ''' </summary>
        Public ReadOnly Property SelectTopThreeCpuCommand As ICommand
            Get
                Return _selectTopThreeCpuCommand
            End Get
        End Property

        ''' <summary>
        ''' Unlike the roles tile, the state switches to Maximized outside the check. The getter
        ''' always creates a view model, so the command is still forwarded first.
        ''' </summary>
        Private Sub SelectTopThreeCpuAction(param As Object)
            If MaximizedViewModel IsNot Nothing Then
                ' param is passed to the maximized view's command unchanged.
                DirectCast(MaximizedViewModel, ProcessesMaximizedDataTileViewModel).SelectTopThreeCpuCommand.Execute(param)
            End If
            State = IxbeDor.Classes.Constants.DataTileState.Maximized
        End Sub

        ''' <summary>
        ''' Gets the Tiles header command for selecting the top three Memory processes in the maximized view.
        ''' </summary>
        Public ReadOnly Property SelectTopThreeMemoryCommand As ICommand
            Get
                Return _selectTopThreeMemoryCommand
            End Get
        End Property

        ''' <summary>
        ''' Same order as the CPU action: select in the maximized view first, then switch state, so
        ''' it opens with the selection already made.
        ''' </summary>
        Private Sub SelectTopThreeMemoryAction(param As Object)
            If MaximizedViewModel IsNot Nothing Then
                DirectCast(MaximizedViewModel, ProcessesMaximizedDataTileViewModel).SelectTopThreeMemoryCommand.Execute(param)
            End If
            State = IxbeDor.Classes.Constants.DataTileState.Maximized
        End Sub

        ''' <summary>
        ''' Left empty, so neither IsVisible nor IsAccessible is changed here.
        ''' </summary>
        Public Overrides Sub CheckAccessibility()
        End Sub
    End Class
End Namespace
