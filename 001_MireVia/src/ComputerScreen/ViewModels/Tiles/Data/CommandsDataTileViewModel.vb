' Data tile for a computer's commands. The constructor passes a localized title, type, Common
' category and icon to the base, builds three relay commands and sets _refreshOnMaximized. The
' minimized, normal and maximized view models are created on first read and cached, each sharing
' the tile's computer info, unit-of-work factory and dialog service. Every command sets State to
' Maximized and forwards to CommandsMaximizedDataTileViewModel, either to select a remote command
' or to run one of its filter commands. Visibility comes from a permission check on the commands
' tab for this computer.
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services

Imports System.Windows.Input

Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Minimized
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Normal

Namespace ComputerScreen.ViewModels.Tiles.Data
Public Class CommandsDataTileViewModel
	Inherits ComputerScreenDTVMBase

    Private _selectRecentRemoteCommandCommand As ICommand
    Private _openToFailedCommand As ICommand
    Private _filterRunningCommand As ICommand

	#Region "Constructor"
    Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
        MyBase.New(MireVia.Localization.LocalizationService.Instance.GetString("CommandsTile", "CommandsTileTitle", True), IxbeDor.Classes.Constants.DataTileType.View, IxbeDor.Classes.Constants.DataTileCategory.Common, IxbeDor.Classes.Constants.Icons.File_Executable_8x8, generalComputerInfo, unitOfWorkFactory, dialogService)

        _selectRecentRemoteCommandCommand = New RelayCommand(New Action(Of Object)(AddressOf SelectRecentRemoteCommandAction))
        _openToFailedCommand = New RelayCommand(New Action(Of Object)(AddressOf OpenToFailedAction))
        _filterRunningCommand = New RelayCommand(New Action(Of Object)(AddressOf FilterRunningAction))

        ' Set after MyBase.New returns, so the flag is not yet True while the base constructor
        ' runs.
        _refreshOnMaximized = True
    End Sub

	#End Region


	#Region "Identification Properties"
    ''' <summary>
    ''' Returns a shared constant, so every instance of this tile has the same identifier.
    ''' </summary>
    Public Overrides ReadOnly Property Guid As Guid
        Get
            Return IxbeDor.Classes.Constants.CommandsTileGUID
        End Get
    End Property

	#End Region

	#Region "ViewModel Properties"
    Public Overrides ReadOnly Property MinimizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
        Get
            ' Built on first read and stored in the base field, so later reads return the same
            ' instance; the normal and maximized getters follow the same pattern.
            If _minimizedViewModel Is Nothing Then _minimizedViewModel = New CommandsMinimizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
            Return _minimizedViewModel
        End Get
	End Property

    Public Overrides ReadOnly Property NormalViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
        Get
            If _normalViewModel Is Nothing Then _normalViewModel = New CommandsNormalDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
            Return _normalViewModel
        End Get
    End Property

    Public Overrides ReadOnly Property MaximizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
        Get
            If _maximizedViewModel Is Nothing Then _maximizedViewModel = New CommandsMaximizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
            Return _maximizedViewModel
        End Get
    End Property
	
	#End Region

	#Region "Documentation Property & Method"

    Public Overrides ReadOnly Property DataTileDocumentationLink As String
        Get
            Return "https://docs.velriren.com/?cid=Commands&psa=1"
        End Get
    End Property

	#End Region


	#Region "UI Methods"

	#Region "SelectRecentRemoteCommand Events"
    Public ReadOnly Property SelectRecentRemoteCommandCommand As ICommand
        Get
            Return _selectRecentRemoteCommandCommand
        End Get
    End Property

    ''' <summary>
    ''' State is set to Maximized before the selection is passed on, and Param goes through
    ''' unchanged. The DirectCast throws InvalidCastException if the cached maximized view model is
    ''' of another type.
    ''' </summary>
    Private Sub SelectRecentRemoteCommandAction(Param As Object)
        If MaximizedViewModel IsNot Nothing Then
            State = IxbeDor.Classes.Constants.DataTileState.Maximized
            DirectCast(MaximizedViewModel, CommandsMaximizedDataTileViewModel).SelectRemoteCommand(Param)
        End If
    End Sub
#End Region

#Region "OpenToFailed Events"
    Public ReadOnly Property OpenToFailedCommand As ICommand
        Get
            Return _openToFailedCommand
        End Get
    End Property

        ''' <summary>
        ''' Filters the Events Commands grid to show only failed events.
        ''' </summary>
        ''' <param name="sender"></param>
    Private Sub OpenToFailedAction(sender As Object)
        ' The failed filter runs before the state change, which is the reverse of the order in
        ' FilterRunningAction.
        If MaximizedViewModel Is Nothing = False Then
            Dim maximizedTileViewModel = DirectCast(Me.MaximizedViewModel, MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized.CommandsMaximizedDataTileViewModel)
            maximizedTileViewModel.FilterFailedCommand.Execute(Nothing)
            State = IxbeDor.Classes.Constants.DataTileState.Maximized
        End If
    End Sub
#End Region


    ''' <summary>
    ''' FilterRunningCommand
    ''' 
    ''' Filters the commands grid to "view active commands" list.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property FilterRunningCommand As ICommand
        Get
            Return _filterRunningCommand
        End Get
    End Property

    Private Sub FilterRunningAction(sender As Object)
        If Me.MaximizedViewModel Is Nothing = False Then
            ' The state changes first, and then the running filter executes with no parameter.
            State = IxbeDor.Classes.Constants.DataTileState.Maximized
            Dim maximizedTileViewModel = DirectCast(Me.MaximizedViewModel, MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized.CommandsMaximizedDataTileViewModel)
            maximizedTileViewModel.FilterRunningCommand.Execute(Nothing)
        End If
    End Sub


#End Region


	#Region "Accessibility"
    ''' <summary>
    ''' Sets IsVisible rather than IsAccessible, so the tile is hidden when the tabCommands
    ''' permission is missing for this ObjectId.
    ''' </summary>
    Public Overrides Sub CheckAccessibility()
        IsVisible = g_Permissions.ComputerAccess(EvvaLinCommon.PermissionsManager.ComputerPermissions.tabCommands, Me.ObjectId)
    End Sub

	#End Region

End Class

End Namespace
