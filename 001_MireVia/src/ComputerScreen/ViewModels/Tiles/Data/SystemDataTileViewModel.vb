' Data tile for the system category. The constructor hands the base class a localized title, the
' storage tile type, the system category and an icon. Each of the minimized, normal and maximized
' view models is built the first time it is read. It is then cached in a base-class field and
' receives the same computer info, unit-of-work factory and dialog service as this tile.
' Accessibility is granted unconditionally.
Imports EvvaLin.Data.Access.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Classes.Constants

Namespace ComputerScreen.ViewModels.Tiles.Data

  Public Class SystemDataTileViewModel
    Inherits BaseClasses.ComputerScreenDTVMBase

    Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IxbeDor.Services.IDialogService)
      MyBase.New(Localization.LocalizationService.Instance.GetString("SystemTile", "SystemTileTitle", True), DataTileType.Storage, DataTileCategory.System, Icons.System, generalComputerInfo, unitOfWorkFactory, dialogService)
    End Sub

    Public Overrides ReadOnly Property Guid As Guid
      Get
        Return IxbeDor.Classes.Constants.SystemTileGUID
      End Get
    End Property

    Public Overrides ReadOnly Property MinimizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
      Get
        ' The first read constructs the view model and stores it. Later reads return that same
        ' instance, so its state persists when the tile switches between sizes.
        If _minimizedViewModel IsNot Nothing Then Return _minimizedViewModel
        _minimizedViewModel = New Minimized.SystemMinimizedDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
        Return _minimizedViewModel
      End Get
    End Property

    Public Overrides Readonly Property NormalViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
      Get
        If _normalViewModel IsNot Nothing Then Return _normalViewModel
        _normalViewModel = New Normal.SystemNormalDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
        Return _normalViewModel
      End Get
    End Property

    Public Overrides Readonly Property MaximizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
      Get
        If _maximizedViewModel IsNot Nothing Then Return _maximizedViewModel
        ' Unlike the minimized and normal lines, this type is referenced through the imported
        ' Maximized namespace rather than a qualified name.
        _maximizedViewModel = New SystemMaximizedDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
        Return _maximizedViewModel
      End Get
    End Property

    Public Overrides ReadOnly Property DataTileDocumentationLink As String
      Get
        Return "https://docs.vendor.example/?cid=System&psa=1"
      End Get
    End Property

    Public Overrides Sub CheckAccessibility()
      ' No permission check: this tile is always marked accessible.
      IsAccessible = True
    End Sub

  End Class

End Namespace
