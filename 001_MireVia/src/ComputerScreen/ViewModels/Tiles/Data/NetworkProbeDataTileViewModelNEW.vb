' Drives the network probe tile, which is shown only when the computer is a network probe. Its
' minimized, normal and maximized view models are created on the first read of their properties
' and cached in the base class fields. Three commands open the maximized view on a chosen page:
' each sets the page on the maximized view model first and then switches the tile state to
' Maximized. CheckAccessibility decides visibility. For probe computers, it also asks ModelDepot
' to refresh the probe configuration for this tile's ObjectId.
Imports System.Windows.Input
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
    Public Class NetworkProbeDataTileViewModelNEW
        Inherits ComputerScreenDTVMBase

        ''' <summary>
        ''' The three commands are built in field initializers and differ only in the page their
        ''' action selects.
        ''' </summary>
        Private _openToNetworkDevicesCommand As ICommand = New RelayCommand(AddressOf OpenToNetworkDevicesAction)
        Private _openToSyslogsCommand As ICommand = New RelayCommand(AddressOf OpenToSyslogsAction)
        Private _openToSnmpCommand As ICommand = New RelayCommand(AddressOf OpenToSnmpAction)

        Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(LocalizationService.Instance.GetString("NetworkTile", "NetworkProbeTileTitle", True), IxbeDor.Classes.Constants.DataTileType.Chart, IxbeDor.Classes.Constants.DataTileCategory.System, IxbeDor.Classes.Constants.Icons.NetworkProbe, generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        Public Overrides ReadOnly Property Guid As Guid
            Get
                Return IxbeDor.Classes.Constants.NetworkProbeTileGUID
            End Get
        End Property

        Public Overrides ReadOnly Property MinimizedViewModel As IDataTileStateViewModel
            Get
                If _minimizedViewModel IsNot Nothing Then
                    Return _minimizedViewModel
                Else
                    _minimizedViewModel = New NetworkProbeMinimizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                    Return _minimizedViewModel
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property NormalViewModel As IDataTileStateViewModel
            Get
                If _normalViewModel IsNot Nothing Then
                    Return _normalViewModel
                Else
                    ' Unlike the other two state view models, the normal one takes a fourth
                    ' constructor argument, given here as Nothing.
                    _normalViewModel = New NetworkProbeNormalDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService, Nothing)
                    Return _normalViewModel
                End If
            End Get
        End Property

        Public Overrides ReadOnly Property MaximizedViewModel As IDataTileStateViewModel
            Get
                If _maximizedViewModel IsNot Nothing Then
                    Return _maximizedViewModel
                Else
                    _maximizedViewModel = New NetworkProbeMaximizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                    Return _maximizedViewModel
                End If
            End Get
        End Property
        Public Overrides ReadOnly Property DataTileDocumentationLink As String
            Get
                Return "https://docs.vendor.example/?cid=Network_Probe&psa=1"
            End Get
        End Property
        Public ReadOnly Property OpenToNetworkDevicesCommand As ICommand
            Get
                Return _openToNetworkDevicesCommand
            End Get
        End Property

        ''' <summary>
        ''' The param argument is ignored. Because the getter creates the maximized view model when
        ''' it is missing, the null check always passes, and the page change is applied before State
        ''' becomes Maximized.
        ''' </summary>
        Private Sub OpenToNetworkDevicesAction(param As Object)
            If MaximizedViewModel IsNot Nothing Then
                DirectCast(MaximizedViewModel, NetworkProbeMaximizedDataTileViewModel).ChangePage(NetworkProbeMaximizedDataTileViewModel.NetworkProbePage.NetworkDevices, True)
            End If
            State = IxbeDor.Classes.Constants.DataTileState.Maximized
        End Sub

        Public ReadOnly Property OpenToSyslogsCommand As ICommand
            Get
                Return _openToSyslogsCommand
            End Get
        End Property

        ''' <summary>
        ''' Same order as the network devices action, but selecting the Syslogs page.
        ''' </summary>
        Private Sub OpenToSyslogsAction(sender As Object)
            If MaximizedViewModel IsNot Nothing Then
                DirectCast(MaximizedViewModel, NetworkProbeMaximizedDataTileViewModel).ChangePage(NetworkProbeMaximizedDataTileViewModel.NetworkProbePage.Syslogs, True)
            End If
            State = IxbeDor.Classes.Constants.DataTileState.Maximized
        End Sub

        Public ReadOnly Property OpenToSnmpCommand As ICommand
            Get
                Return _openToSnmpCommand
            End Get
        End Property

        ''' <summary>
        ''' Same order as the other two actions, but selecting the Snmp page.
        ''' </summary>
        Private Sub OpenToSnmpAction(sender As Object)
            If MaximizedViewModel IsNot Nothing Then
                DirectCast(MaximizedViewModel, NetworkProbeMaximizedDataTileViewModel).ChangePage(NetworkProbeMaximizedDataTileViewModel.NetworkProbePage.Snmp, True)
            End If
            State = IxbeDor.Classes.Constants.DataTileState.Maximized
        End Sub

        ''' <summary>
        ''' Sets IsVisible rather than IsAccessible, so a non-probe computer gets the tile hidden
        ''' and skips the refresh. For a probe, the refresh is requested before IsVisible is set.
        ''' </summary>
        Public Overrides Sub CheckAccessibility()
            If GeneralComputerInfo.IsNetworkProbe Then
                ModelDepot.Instance.RefreshProbeConfigAsync(ObjectId, False)
            End If
            IsVisible = GeneralComputerInfo.IsNetworkProbe
        End Sub
    End Class
End Namespace
