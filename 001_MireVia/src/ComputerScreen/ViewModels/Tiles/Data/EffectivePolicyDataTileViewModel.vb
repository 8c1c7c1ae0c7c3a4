' Data tile for a computer's effective policy. The constructor passes a localized title, Common
' category and tree icon to the base, builds three relay commands and sets _refreshOnMaximized.
' The minimized, normal and maximized view models are created on first read and cached. Each
' command executes the matching change command on EffectivePolicyMaximizedDataTileViewModel, for
' groups, templates or schedules, and only then sets State to Maximized, so the tile opens on the
' chosen view. CheckAccessibility marks the tile accessible with no permission check.
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized

Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Normal
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Minimized
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services
Imports System.Windows.Input

Imports MireVia.ComputerScreen.Classes
Imports MireVia.Localization

Namespace ComputerScreen.ViewModels.Tiles.Data
Public Class EffectivePolicyDataTileViewModel
	Inherits ComputerScreenDTVMBase

    ''' <summary>
    ''' Each of these is exposed through a read-only property for binding and wraps one of the three
    ''' Open…Action methods.
    ''' </summary>
    Private _openToGroupsCommand As ICommand
    Private _openToTemplatesCommand As ICommand
    Private _openToSchedulesCommand As ICommand

#Region "Constructor"
    Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
        MyBase.New(LocalizationService.Instance.GetString("EffectivePolicyTile", "EffectivePolicyTileTitle", True), IxbeDor.Classes.Constants.DataTileType.View, IxbeDor.Classes.Constants.DataTileCategory.Common, IxbeDor.Classes.Constants.Icons.StandardTreeProject_8x8, generalComputerInfo, unitOfWorkFactory, dialogService)

        _openToGroupsCommand = New RelayCommand(New Action(Of Object)(AddressOf OpenToGroupsAction))
        _openToTemplatesCommand = New RelayCommand(New Action(Of Object)(AddressOf OpenToTemplatesAction))
        _openToSchedulesCommand = New RelayCommand(New Action(Of Object)(AddressOf OpenToSchedulesAction))

        ' Set after the commands are built, once MyBase.New has returned.
        _refreshOnMaximized = True
    End Sub

#End Region


#Region "Identification Properties"
    Public Overrides ReadOnly Property Guid As Guid
        Get
            ' Returns a shared constant, so all instances of this tile share one identifier.
            Return IxbeDor.Classes.Constants.EffectivePolicyTileGUID
        End Get
    End Property
#End Region

#Region "ViewModel Properties"
    Public Overrides ReadOnly Property MinimizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
        Get
            ' Created on first read and cached in the base field; the normal and maximized getters
            ' below work the same way.
            If _minimizedViewModel Is Nothing Then _minimizedViewModel = New EffectivePolicyMinimizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
            Return _minimizedViewModel
        End Get
    End Property

    Public Overrides ReadOnly Property NormalViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
        Get
            If _normalViewModel Is Nothing Then _normalViewModel = New EffectivePolicyNormalDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
            Return _normalViewModel
        End Get
    End Property

    Public Overrides ReadOnly Property MaximizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
        Get
            If _maximizedViewModel Is Nothing Then _maximizedViewModel = New EffectivePolicyMaximizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
            Return _maximizedViewModel
        End Get
    End Property
#End Region


#Region "Documentation Property & Method"
    Public Overrides ReadOnly Property DataTileDocumentationLink As String
        Get
            Return "https://docs.velriren.com/?cid=Effective_Policy&psa=1"
        End Get
    End Property
#End Region

#Region "UI Methods"

#Region "OpenToGroups Events"
    Public ReadOnly Property OpenToGroupsCommand As ICommand
        Get
            Return _openToGroupsCommand
        End Get
    End Property

    Private Sub OpenToGroupsAction(param As Object)
        ' The maximized view model switches to groups first and the tile is maximized second.
        ' Execute receives Nothing, and the DirectCast throws InvalidCastException if the cached
        ' view model is of another type.
        If MaximizedViewModel IsNot Nothing Then
            Dim maximizedTileViewModel = DirectCast(MaximizedViewModel, EffectivePolicyMaximizedDataTileViewModel)
            maximizedTileViewModel.ChangeToGroupsCommand.Execute(Nothing)
            State = IxbeDor.Classes.Constants.DataTileState.Maximized
        End If
    End Sub

#End Region

#Region "OpenToTemplates Events"
    Public ReadOnly Property OpenToTemplatesCommand As ICommand
        Get
            Return _openToTemplatesCommand
        End Get
    End Property

    Private Sub OpenToTemplatesAction(sender As Object)
        ' Same order as OpenToGroupsAction: switch the maximized view to templates, then maximize.
        If MaximizedViewModel IsNot Nothing Then

            Dim maximizedTileViewModel = DirectCast(MaximizedViewModel, EffectivePolicyMaximizedDataTileViewModel)
            maximizedTileViewModel.ChangeToTemplatesCommand.Execute(Nothing)
            State = IxbeDor.Classes.Constants.DataTileState.Maximized
        End If
    End Sub

#End Region

#Region "OpenToSchedules Events"
    Public ReadOnly Property OpenToSchedulesCommand As ICommand
        Get
            Return _openToSchedulesCommand
        End Get
    End Property

    Private Sub OpenToSchedulesAction(sender As Object)
        ' Same order again, this time targeting the schedules view.
        If MaximizedViewModel IsNot Nothing Then

            Dim maximizedTileViewModel = DirectCast(MaximizedViewModel, EffectivePolicyMaximizedDataTileViewModel)
            maximizedTileViewModel.ChangeToSchedulesCommand.Execute(Nothing)
            State = IxbeDor.Classes.Constants.DataTileState.Maximized
        End If
    End Sub

#End Region

#End Region

#Region "Accessibility"
    Public Overrides Sub CheckAccessibility()
        ' Set unconditionally, so no permission limits this tile; IsVisible is left unchanged.
        IsAccessible = True
    End Sub
#End Region
End Class
End Namespace
