' Describes the alerts monitor tile: its localized title, category, icon and fixed identifier, and
' three lazily built state view models. These share the computer info, unit-of-work factory and
' dialog service given to the constructor. Unlike the other tiles here, it turns on
' refresh-on-maximize. It also exposes a command that forwards a chosen recent alert to the
' maximized view model and then switches the tile to its maximized state.
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.Models
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Normal
Imports IxbeDor.Classes
Imports System.Windows.Input
Namespace ComputerScreen.ViewModels.Tiles.Data
    Public Class AlertsDataTileViewModelNEW
        Inherits ComputerScreenDTVMBase

#Region "Constructors"
        'Constructors
        Public Sub New(generalComputerInfo As ComputerScreen.Classes.GeneralComputerInfo,
                       unitOfWorkFactory As IUnitOfWorkFactory,
                       dialogService As IDialogService)
            MyBase.New(Localization.LocalizationService.Instance.GetString("AlertsTile", "AlertsTileTitle", True),
                       Constants.DataTileType.Data,
                       Constants.DataTileCategory.Monitors,
                       Constants.Icons.Alerts,
                       generalComputerInfo,
                       unitOfWorkFactory,
                       dialogService)
            ' Set after MyBase.New returns, so it holds True whatever the base constructor left in
            ' the field.
            _refreshOnMaximized = True
        End Sub

#End Region

#Region "Properties"
        'Properties from base class
        Public Overrides ReadOnly Property Guid As System.Guid
            Get
                Return Constants.AlertsTileGUID
            End Get
        End Property

        Public Overrides ReadOnly Property MinimizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
            Get
                ' Each state view model is created on first read and cached. The maximized one
                ' reached through the command below is therefore the same instance that other
                ' reads of MaximizedViewModel return.
                If _minimizedViewModel Is Nothing Then _minimizedViewModel = New ViewModels.Tiles.Data.Minimized.AlertsMinimizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                Return _minimizedViewModel
            End Get
        End Property
        Public Overrides ReadOnly Property NormalViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
            Get
                If _normalViewModel Is Nothing Then _normalViewModel = New AlertsNormalDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                Return _normalViewModel
            End Get
        End Property

        Public Overrides ReadOnly Property MaximizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
            Get

                If _maximizedViewModel Is Nothing Then _maximizedViewModel = New ViewModels.Tiles.Data.Maximized.AlertsMaximizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                Return _maximizedViewModel
            End Get
        End Property

        Public Overrides ReadOnly Property DataTileDocumentationLink As String
            Get
                Return "https://docs.velriren.com/?cid=Alerts&psa=1"
            End Get
        End Property


        'Commands
        Public ReadOnly Property SelectRecentAlertCommand As ICommand = New IxbeDor.RelayCommand(AddressOf SelectRecentAlertAction, Nothing, Nothing, False, Nothing)
        'Commands Actions

        Private Sub SelectRecentAlertAction(Param As Object)
            ' Forwards Param to the maximized view model's own command before changing State, so
            ' the selection is passed on before the tile switches to maximized. The getter always
            ' builds the instance, so the Nothing check passes. The cast relies on that getter
            ' returning an AlertsMaximizedDataTileViewModel.
            If MaximizedViewModel IsNot Nothing Then DirectCast(MaximizedViewModel, ViewModels.Tiles.Data.Maximized.AlertsMaximizedDataTileViewModel).SelectRecentAlertCommand.Execute(Param)
            State = Constants.DataTileState.Maximized
        End Sub

#End Region

#Region "Methods"

        'Checks if datatile requires RMM
        Public Overrides Sub CheckAccessibility()
            ' Marks the tile accessible every time; no condition is checked.
            isAccessible = True
        End Sub

#End Region

    End Class
End Namespace
