' Data tile for a computer's event logs. The constructor passes a localized title, the Windows
' category and an info icon to the base, builds three relay commands and sets _refreshOnMaximized.
' The minimized, normal and maximized view models are created on first read and cached. Each
' command executes FilterEventLogsByStatusCommand on LogsMaximizedDataTileViewModel with
' "Application", "Security" or "System" and then sets State to Maximized, so the tile opens
' already filtered. CheckAccessibility is empty and changes nothing.
Imports System.Windows.Input
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Minimized
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Normal
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Classes
Imports MireVia.Localization



Namespace ComputerScreen.ViewModels.Tiles.Data
Public Class LogsDataTileViewModel
    Inherits ComputerScreenDTVMBase

    ''' <summary>
    ''' Each field is exposed through a read-only property for binding and runs one of the three
    ''' OpenTo…Action methods below.
    ''' </summary>
    Private _openToApplicationErrorLogsCommand As ICommand
    Private _openToSecurityErrorLogsCommand As ICommand
    Private _openToSystemErrorLogsCommand As ICommand

#Region "Constructor"
    Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
        MyBase.New(LocalizationService.Instance.GetString("LogsTile", "LogsTileTitle", True), IxbeDor.Classes.Constants.DataTileType.View, IxbeDor.Classes.Constants.DataTileCategory.Windows, IxbeDor.Classes.Constants.Icons.Info_8x8, generalComputerInfo, unitOfWorkFactory, dialogService)

        _openToApplicationErrorLogsCommand = New RelayCommand(New Action(Of Object)(AddressOf OpenToApplicationErrorLogsAction))
        _openToSecurityErrorLogsCommand = New RelayCommand(New Action(Of Object)(AddressOf OpenToSecurityErrorLogsAction))
        _openToSystemErrorLogsCommand = New RelayCommand(New Action(Of Object)(AddressOf OpenToSystemErrorLogsAction))

        ' Set only after MyBase.New has returned and the commands exist.
        _refreshOnMaximized = True
    End Sub

#End Region

#Region "Identification Properties"
    Public Overrides ReadOnly Property [Guid] As Guid
        Get
            ' Returns a shared constant, so every instance of this tile has the same identifier.
            Return IxbeDor.Classes.Constants.LogsTileGUID
        End Get
    End Property

#End Region

#Region "ViewModel Properties"
    Public Overrides ReadOnly Property MinimizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
        Get
            ' Built on first read and cached in the base field; the normal and maximized getters
            ' follow the same pattern.
            If _minimizedViewModel Is Nothing Then _minimizedViewModel = New LogsMinimizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
            Return _minimizedViewModel
        End Get
    End Property

    Public Overrides ReadOnly Property NormalViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
        Get
            If _normalViewModel Is Nothing Then _normalViewModel = New LogsNormalDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
            Return _normalViewModel
        End Get
    End Property

    Public Overrides ReadOnly Property MaximizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
        Get
            If _maximizedViewModel Is Nothing Then _maximizedViewModel = New LogsMaximizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
            Return _maximizedViewModel
        End Get
    End Property

#End Region

#Region "Documentation Property & Method"
    Public Overrides ReadOnly Property DataTileDocumentationLink As String
        Get
            Return "https://docs.velriren.com/?cid=Logs&psa=1"
        End Get
    End Property

#End Region

#Region "UI Methods"

#Region "OpenToApplicationErrorLogs Events"
    Public ReadOnly Property OpenToApplicationErrorLogsCommand As ICommand
        Get
            Return _openToApplicationErrorLogsCommand
        End Get
    End Property

    Private Sub OpenToApplicationErrorLogsAction(sender As Object)
        ' The filter runs with the argument "Application" before the state change. The DirectCast
        ' throws InvalidCastException if the cached maximized view model is of another type.
        If MaximizedViewModel IsNot Nothing Then
            Dim maximizedTileViewModel = DirectCast(MaximizedViewModel, MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized.LogsMaximizedDataTileViewModel)
            maximizedTileViewModel.FilterEventLogsByStatusCommand.Execute("Application")
            State = IxbeDor.Classes.Constants.DataTileState.Maximized
        End If
    End Sub

#End Region

#Region "OpenToSecurityErrorLogs Events"
    Public ReadOnly Property OpenToSecurityErrorLogsCommand As ICommand
        Get
            Return _openToSecurityErrorLogsCommand
        End Get
    End Property

    Private Sub OpenToSecurityErrorLogsAction(sender As Object)
        ' Same order as the application case, passing "Security" as the argument.
        If MaximizedViewModel IsNot Nothing Then
            Dim maximizedTileViewModel = DirectCast(MaximizedViewModel, MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized.LogsMaximizedDataTileViewModel)
            maximizedTileViewModel.FilterEventLogsByStatusCommand.Execute("Security")
            State = IxbeDor.Classes.Constants.DataTileState.Maximized
        End If
    End Sub

#End Region

#Region "OpenToSystemErrorLogs Events"
    Public ReadOnly Property OpenToSystemErrorLogsCommand As ICommand
        Get
            Return _openToSystemErrorLogsCommand
        End Get
    End Property

    Private Sub OpenToSystemErrorLogsAction(sender As Object)
        ' Same order again, passing "System" as the argument.
        If MaximizedViewModel IsNot Nothing Then
            Dim maximizedTileViewModel = DirectCast(MaximizedViewModel, MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized.LogsMaximizedDataTileViewModel)
            maximizedTileViewModel.FilterEventLogsByStatusCommand.Execute("System")
            State = IxbeDor.Classes.Constants.DataTileState.Maximized
        End If
    End Sub

#End Region

#End Region

#Region "Accessibility"
    ''' <summary>
    ''' Empty, so IsAccessible and IsVisible keep whatever values they already hold.
    ''' </summary>
    Public Overrides Sub CheckAccessibility()

    End Sub
#End Region
End Class
End Namespace
