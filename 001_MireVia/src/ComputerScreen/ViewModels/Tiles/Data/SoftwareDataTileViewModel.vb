Imports System.Windows.Input
Imports DevExpress.Data.Filtering
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Classes.Constants
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Minimized
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Normal
Imports MireVia.Localization
Namespace ComputerScreen.ViewModels.Tiles.Data
''' <summary>
''' Tile for the software on one computer. Filtering is delegated to commands on the maximized view
''' rather than built here as criteria.
''' </summary>
Public Class SoftwareDataTileViewModel : Inherits ComputerScreenDTVMBase
  ''' <summary>
  ''' The three arguments go to the base class and are read back through its properties whenever a
  ''' state view model is built, so every state of the tile works on the same computer, factory and
  ''' dialog service.
  ''' </summary>
  Public Sub New(generalComputerInfo As GeneralComputerInfo,
                 unitOfWorkFactory As IUnitOfWorkFactory,
                 dialogService As IDialogService)
    MyBase.New(LocalizationService.Instance.GetString("SoftwareTile", "SoftwareTileTitle", True), DataTileType.Informational, DataTileCategory.Additional, IxbeDor.Classes.Constants.Icons.SoftwareIcon, generalComputerInfo, unitOfWorkFactory, dialogService)

    ' Only this tile sets the base flag; the startup tile leaves it alone. It is assigned after
    ' the base constructor returns, so the base constructor never sees it as True.
    Me._refreshOnMaximized = True
  End Sub
  Public Overrides ReadOnly Property Guid As Guid
    Get
      ' A fixed identifier from the imported constants, the same for every instance, so it marks
      ' the kind of tile rather than the computer.
      Return SoftwareTileGUID
    End Get
  End Property
  Public Overrides ReadOnly Property MinimizedViewModel As IDataTileStateViewModel
    Get
      ' Each state view model is built on first read and cached in the base field, so every later
      ' read returns the same instance.
      If Me._minimizedViewModel Is Nothing Then
        Me._minimizedViewModel = New SoftwareMinimizedDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If

      Return Me._minimizedViewModel
    End Get
  End Property
  Public Overrides ReadOnly Property NormalViewModel As IDataTileStateViewModel
    Get
      If Me._normalViewModel Is Nothing Then
        Me._normalViewModel = New SoftwareNormalDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If

      Return Me._normalViewModel
    End Get
  End Property
  Public Overrides ReadOnly Property MaximizedViewModel As IDataTileStateViewModel
    Get
      If Me._maximizedViewModel Is Nothing Then
        ' The open commands rely on this caching, because the filter they set lands on the
        ' instance that later reads return.
        Me._maximizedViewModel = New SoftwareMaximizedDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If

      Return Me._maximizedViewModel
    End Get
  End Property

  Overrides ReadOnly Property DataTileDocumentationLink() As String
    Get
      Return "https://docs.vendor.example/?cid=Software&psa=1"
    End Get
  End Property

#Region "Commands"

  ''' <summary>
  ''' The action ignores the command parameter.
  ''' </summary>
  Public ReadOnly Property OpenToUnlistedCommand As ICommand = New RelayCommand(AddressOf OpenToUnlistedAction, Nothing, Nothing, False, Nothing)
  Private Sub OpenToUnlistedAction(ByVal sender As Object)
    ' On a tile that was never opened, this first read builds the maximized view model, so the
    ' filter is set before the view appears. The cast holds because this getter only ever creates
    ' a SoftwareMaximizedDataTileViewModel.
    If Me.MaximizedViewModel IsNot Nothing Then
      ' Execute is called with Nothing because the filter commands take no parameter. The filter
      ' is applied before the state change, so the view opens filtered.
      CType(Me.MaximizedViewModel, SoftwareMaximizedDataTileViewModel).FilterUnlistedCommand.Execute(Nothing)

      Me.State = DataTileState.Maximized
    End If
  End Sub

  Public ReadOnly Property OpenToBlacklistedCommand As ICommand = New RelayCommand(AddressOf OpenToBlacklistedAction, Nothing, Nothing, False, Nothing)
  Private Sub OpenToBlacklistedAction(ByVal sender As Object)
    ' This differs from the unlisted path only in which filter the maximized view starts with.
    If Me.MaximizedViewModel IsNot Nothing Then
      ' Same order as above: filter first, then maximize.
      CType(Me.MaximizedViewModel, SoftwareMaximizedDataTileViewModel).FilterBlacklistedCommand.Execute(Nothing)
      Me.State = DataTileState.Maximized
    End If
  End Sub

#End Region

  ''' <summary>
  ''' Only IsAccessible is set here, and IsVisible is left unchanged, unlike in the startup tile.
  ''' </summary>
  Public Overrides Sub CheckAccessibility()
    ' Always accessible, with no permission check.
    Me.IsAccessible = True
  End Sub
End Class
End Namespace
