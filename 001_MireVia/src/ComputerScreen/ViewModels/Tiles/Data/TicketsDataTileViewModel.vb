' Data tile for tickets, with the same lazily built and cached minimized, normal and maximized
' view models as the other data tiles. Four filter commands let the tile act as a shortcut. Each
' one runs the matching filter command on the maximized view model and then switches the tile to
' the maximized state, so the filtered list is ready when it is shown. Access depends on the
' BrowseTickets permission.
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLinCommon
Imports MireVia.ComputerScreen.Classes
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Classes.Constants
Imports IxbeDor.Integrations.Interfaces

Namespace ComputerScreen.ViewModels.Tiles.Data

  Public Class TicketsDataTileViewModel
    Inherits BaseClasses.ComputerScreenDTVMBase

    Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IxbeDor.Services.IDialogService)
      MyBase.New(Localization.LocalizationService.Instance.GetString("TicketsTile", "TicketsTileTitle", True), DataTileType.Storage, DataTileCategory.Tickets, Icons.VelriRen, generalComputerInfo, unitOfWorkFactory, dialogService)

    End Sub

    Public Overrides ReadOnly Property Guid As Guid
      Get
        Return IxbeDor.Classes.Constants.TicketsTileGUID
      End Get
    End Property

    Public Overrides ReadOnly Property MinimizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
      Get
        If _minimizedViewModel IsNot Nothing Then Return _minimizedViewModel
        ' Built once on first read and reused afterwards. All three state view models share this
        ' tile's computer info, unit-of-work factory and dialog service.
        _minimizedViewModel = New Minimized.TicketsMinimizedDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
        Return _minimizedViewModel
      End Get
    End Property

    Public Overrides Readonly Property NormalViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
      Get
        If _normalViewModel IsNot Nothing Then Return _normalViewModel
        _normalViewModel = New Normal.TicketsNormalDataTileViewModel(GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
        Return _normalViewModel
      End Get
    End Property

    Public Overrides Readonly Property MaximizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
      Get
        If _maximizedViewModel IsNot Nothing Then Return _maximizedViewModel
        _maximizedViewModel = New Maximized.TicketsMaximizedDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
        Return _maximizedViewModel
      End Get
    End Property

    Public Overrides ReadOnly Property DataTileDocumentationLink As String
      Get
        Return "https://docs.vendor.example/?cid=Tickets&psa=1"
      End Get
    End Property

    ''' <summary>
    ''' The initializer runs once per instance during construction, so each tile gets its own
    ''' command bound to its own action. The sender argument is ignored.
    ''' </summary>
    Public ReadOnly Property FilterNewTicketsCommand As ICommand = New RelayCommand(AddressOf FilterNewTicketsAction)
    Private Sub FilterNewTicketsAction(sender As Object)
      ' Reading MaximizedViewModel here constructs the maximized view model if it does not exist
      ' yet. Filtering can therefore build it before the tile has ever been maximized.
      If MaximizedViewModel Is Nothing Then Exit Sub
      ' The cast depends on the getter above producing a TicketsMaximizedDataTileViewModel. An
      ' override returning another type would make this throw InvalidCastException.
      CType(MaximizedViewModel, Maximized.TicketsMaximizedDataTileViewModel).FilterNewTicketsCommand.Execute(Nothing)
      ' The state changes only after the filter runs, so the maximized view opens with the filter
      ' already applied.
      Me.State = DataTileState.Maximized
    End Sub

    Public ReadOnly Property FilterOpenTicketsCommand As ICommand = New RelayCommand(AddressOf FilterOpenTicketsAction)
    Private Sub FilterOpenTicketsAction(sender As Object)
      If MaximizedViewModel Is Nothing Then Exit Sub
      CType(MaximizedViewModel, Maximized.TicketsMaximizedDataTileViewModel).FilterOpenTicketsCommand.Execute(Nothing)
      Me.State = DataTileState.Maximized
    End Sub

    Public ReadOnly Property FilterClosed7DaysCommand As ICommand = New RelayCommand(AddressOf FilterClosed7DaysAction)
    Private Sub FilterClosed7DaysAction(sender As Object)
      If MaximizedViewModel Is Nothing Then Exit Sub
      CType(MaximizedViewModel, Maximized.TicketsMaximizedDataTileViewModel).FilterClosed7DaysCommand.Execute(Nothing)
      Me.State = DataTileState.Maximized
    End Sub

    Public ReadOnly Property FilterCreated7DaysCommand As ICommand = New RelayCommand(AddressOf FilterCreated7DaysAction)
    Private Sub FilterCreated7DaysAction(sender As Object)
      If MaximizedViewModel Is Nothing Then Exit Sub
      CType(MaximizedViewModel, Maximized.TicketsMaximizedDataTileViewModel).FilterCreated7DaysCommand.Execute(Nothing)
      Me.State = DataTileState.Maximized
    End Sub

    Public Overrides Sub CheckAccessibility()
      ' Reads the global permissions object each time it is called, so calling it again after
      ' permissions change updates IsAccessible.
      IsAccessible = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.BrowseTickets)
    End Sub

  End Class

End Namespace
