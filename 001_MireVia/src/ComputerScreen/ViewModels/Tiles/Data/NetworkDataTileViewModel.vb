' Defines the network tile, a chart tile in the network category that is accessible on every
' computer. Each of its three state view models is created on the first read of the matching
' property, from the tile's computer info, unit-of-work factory and dialog service. The result is
' stored in the base class field, so later reads return the same object.
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Minimized
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Normal
Imports MireVia.Localization

Namespace ComputerScreen.ViewModels.Tiles.Data
    Public Class NetworkDataTileViewModel
        Inherits ComputerScreenDTVMBase

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(LocalizationService.Instance.GetString("NetworkTile", "NetworkTileTitle", True), IxbeDor.Classes.Constants.DataTileType.Chart, IxbeDor.Classes.Constants.DataTileCategory.Network, IxbeDor.Classes.Constants.Icons.NetworkTile, generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        Public Overrides ReadOnly Property Guid As Guid
            Get
                Return IxbeDor.Classes.Constants.NetworkTileGUID
            End Get
        End Property

        ''' <summary>
        ''' The minimized type is an empty subclass, so all of its behavior comes from
        ''' ComputerScreenMinimizedDataTileViewModelBase.
        ''' </summary>
        Public Overrides ReadOnly Property MinimizedViewModel As IDataTileStateViewModel
            Get
                If _minimizedViewModel Is Nothing Then
                    _minimizedViewModel = New NetworkMinimizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                End If
                Return _minimizedViewModel
            End Get
        End Property

        Public Overrides ReadOnly Property NormalViewModel As IDataTileStateViewModel
            Get
                If _normalViewModel Is Nothing Then
                    _normalViewModel = New NetworkNormalDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                End If
                Return _normalViewModel
            End Get
        End Property

        Public Overrides ReadOnly Property MaximizedViewModel As IDataTileStateViewModel
            Get
                If _maximizedViewModel Is Nothing Then
                    _maximizedViewModel = New NetworkMaximizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                End If
                Return _maximizedViewModel
            End Get
        End Property

        ''' <summary>
        ''' Accessible unconditionally, since nothing in GeneralComputerInfo is consulted. The probe
        ''' tile, by contrast, depends on IsNetworkProbe.
        ''' </summary>
        Public Overrides Sub CheckAccessibility()
            IsAccessible = True
        End Sub

        Public Overrides ReadOnly Property DataTileDocumentationLink As String
            Get
                ' Fixed help address for this tile. Unlike the monitors tile, it is not taken from
                ' the maximized view model type.
                Return "https://docs.vendor.example/?cid=Network&psa=1"
            End Get
        End Property
    End Class
End Namespace
