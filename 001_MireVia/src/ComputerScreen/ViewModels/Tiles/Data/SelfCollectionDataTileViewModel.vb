' Builds the Self Collection tile. It passes its localized title, monitoring category and icon to
' the shared base and returns the tile's Guid. It creates and caches one minimized, one normal and
' one maximized state view model from the shared dependencies. Its one command selects the objects
' section on the maximized view model and then maximizes the tile, and the tile always reports
' itself accessible.
Imports System.Windows.Input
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
Public Class SelfCollectionDataTileViewModel : Inherits ComputerScreenDTVMBase
  Public Sub New(generalComputerInfo As GeneralComputerInfo,
                 unitOfWorkFactory As IUnitOfWorkFactory,
                 dialogService As IDialogService)
    MyBase.New(LocalizationService.Instance.GetString("SelfCollectionTile", "SelfCollectionTileTitle", True), DataTileType.Informational, DataTileCategory.Monitoring, IxbeDor.Classes.Constants.Icons.SelfCollectionIcon, generalComputerInfo, unitOfWorkFactory, dialogService)
  End Sub
  Public Overrides ReadOnly Property Guid As Guid
    Get
      Return SelfCollectionTileGUID
    End Get
  End Property
  Public Overrides ReadOnly Property MinimizedViewModel As IDataTileStateViewModel
    Get
      ' Each state view model is built on first read and kept in the base field, so later reads
      ' reuse that instance.
      If _minimizedViewModel Is Nothing Then
        Me._minimizedViewModel = New SelfCollectionMinimizedDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If
      Return Me._minimizedViewModel
    End Get
  End Property
  Public Overrides ReadOnly Property NormalViewModel As IDataTileStateViewModel
    Get
      If _normalViewModel Is Nothing Then
        Me._normalViewModel = New SelfCollectionNormalDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If
      Return Me._normalViewModel
    End Get
  End Property
  Public Overrides ReadOnly Property MaximizedViewModel As IDataTileStateViewModel
    Get
      If Me._maximizedViewModel Is Nothing Then
        Me._maximizedViewModel = New SelfCollectionMaximizedDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If

      Return Me._maximizedViewModel
    End Get
  End Property

  Overrides ReadOnly Property DataTileDocumentationLink() As String
    Get
      Return "https://docs.vendor.example/?cid=Self_Collection&psa=1"
    End Get
  End Property

#Region "Commands"

  Public ReadOnly Property OpenToObjectsCommand As ICommand = New RelayCommand(AddressOf OpenToObjectsAction, Nothing, Nothing, False, Nothing)
  Private Sub OpenToObjectsAction(ByVal sender As Object)
    If Me.MaximizedViewModel IsNot Nothing Then
      ' The cast relies on the getter having created a SelfCollectionMaximizedDataTileViewModel.
      ' Reading the property here creates it if it does not exist yet.
      Dim maximizedViewModel As SelfCollectionMaximizedDataTileViewModel = CType(Me.MaximizedViewModel, SelfCollectionMaximizedDataTileViewModel)
      ' Both flags are set explicitly, objects on and settings off, so the cached view model opens
      ' on objects even if settings was selected last time.
      maximizedViewModel.IsObjectsSelected = True
      maximizedViewModel.IsSettingsSelected = False

      ' The tile is maximized only after the selection is set, so the view model is already on the
      ' objects section when State changes.
      Me.State = DataTileState.Maximized
    End If
  End Sub

#End Region

  Public Overrides Sub CheckAccessibility()
    ' No permission is checked, so the tile is marked accessible for every user.
    Me.IsAccessible = True
  End Sub
End Class
End Namespace
