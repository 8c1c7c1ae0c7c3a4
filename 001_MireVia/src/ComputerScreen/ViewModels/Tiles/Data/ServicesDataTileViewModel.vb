' Builds the Services tile. It hands its localized title, additional category and icon to the
' shared base and returns the tile's Guid. It creates and caches one minimized, one normal and one
' maximized state view model from the shared dependencies. Each of its two commands replaces the
' maximized view model's ServicesFilterCriteria with a fixed four-part AND condition, sets the
' four initial-selection flags so exactly one is True, and then sets State to Maximized. Like the
' Scripts tile it sets _refreshOnMaximized, and it always reports itself accessible.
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
Public Class ServicesDataTileViewModel : Inherits ComputerScreenDTVMBase
  Public Sub New(generalComputerInfo As GeneralComputerInfo,
                 unitOfWorkFactory As IUnitOfWorkFactory,
                 dialogService As IDialogService)
    MyBase.New(LocalizationService.Instance.GetString("ServicesTile", "ServicesTileTitle", True), DataTileType.Informational, DataTileCategory.Additional, IxbeDor.Classes.Constants.Icons.ServicesIcon, generalComputerInfo, unitOfWorkFactory, dialogService)

    ' Sets the base flag _refreshOnMaximized, as the Scripts tile also does.
    Me._refreshOnMaximized = True
  End Sub
  Public Overrides ReadOnly Property Guid As Guid
    Get
      Return ServicesTileGUID
    End Get
  End Property
  Public Overrides ReadOnly Property MinimizedViewModel As IDataTileStateViewModel
    Get
      ' Each state view model is built on first read and cached in the base field, so every later
      ' read returns the same instance.
      If _minimizedViewModel Is Nothing Then
        Me._minimizedViewModel = New ServicesMinimizedDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If
      Return Me._minimizedViewModel
    End Get
  End Property
  Public Overrides ReadOnly Property NormalViewModel As IDataTileStateViewModel
    Get
      If _normalViewModel Is Nothing Then
        Me._normalViewModel = New ServicesNormalDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If
      Return Me._normalViewModel
    End Get
  End Property
  Public Overrides ReadOnly Property MaximizedViewModel As IDataTileStateViewModel
    Get
      If _maximizedViewModel Is Nothing Then
        Me._maximizedViewModel = New ServicesMaximizedDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If
      Return Me._maximizedViewModel
    End Get
  End Property

  Overrides ReadOnly Property DataTileDocumentationLink() As String
    Get
      Return "https://docs.vendor.example/?cid=Services&psa=1"
    End Get
  End Property

#Region "Commands"

  Public ReadOnly Property OpenToStoppedAutoServicesCommand As ICommand = New RelayCommand(AddressOf OpenToStoppedAutoServicesAction, Nothing, Nothing, False, Nothing)
  Private Sub OpenToStoppedAutoServicesAction(param As Object)
    If Me.MaximizedViewModel IsNot Nothing Then
      Dim maximizedViewModel As ServicesMaximizedDataTileViewModel =
          DirectCast(Me.MaximizedViewModel, ServicesMaximizedDataTileViewModel)
      ' This assigns the criteria rather than ANDing onto them, so any earlier criteria on the
      ' cached maximized view model are discarded. Only rows remain whose Startup is like "auto",
      ' whose State is like "Stopped", and whose Enforced and KernelDriver values are both False.
      maximizedViewModel.ServicesFilterCriteria = New BinaryOperator("Startup", "auto", BinaryOperatorType.Like) _
                                                And New BinaryOperator("State", "Stopped", BinaryOperatorType.Like) _
                                                And New BinaryOperator("Enforced", False, BinaryOperatorType.Equal) _
                                                And New BinaryOperator("KernelDriver", False, BinaryOperatorType.Equal)

      ' After this block, only the stopped-services flag is True. The other three are cleared
      ' because the same maximized instance is reused each time it opens.
      maximizedViewModel.StoppedServicesInitialSelectionState = True
      maximizedViewModel.AllServicesInitialSelectionState = False
      maximizedViewModel.BlacklistedServicesInitialSelectionState = False
      maximizedViewModel.KernelDriversInitialSelectionState = False
      Me.State = DataTileState.Maximized
    End If
  End Sub

  Public ReadOnly Property OpenToBlacklistedRunningServicesCommand As ICommand =
      New RelayCommand(AddressOf OpenToBlacklistedRunningServicesAction, Nothing, Nothing, False, Nothing)
  Private Sub OpenToBlacklistedRunningServicesAction(ByVal sender As Object)
    If Me.MaximizedViewModel IsNot Nothing Then
      Dim maximizedViewModel As ServicesMaximizedDataTileViewModel = CType(Me.MaximizedViewModel, ServicesMaximizedDataTileViewModel)
      ' This also replaces the criteria. It keeps rows that are Blacklisted, whose State is like
      ' "Running", that are Enforced, and that are not kernel drivers. It differs from the
      ' stopped-auto filter by requiring Enforced = True.
      maximizedViewModel.ServicesFilterCriteria = New BinaryOperator("Blacklisted", True, BinaryOperatorType.Equal) _
                                                And New BinaryOperator("State", "Running", BinaryOperatorType.Like) _
                                                And New BinaryOperator("Enforced", True, BinaryOperatorType.Equal) _
                                                And New BinaryOperator("KernelDriver", False, BinaryOperatorType.Equal)
      ' Makes the blacklisted option the only selected one and clears the other three flags, in
      ' the same way as the stopped-services command.
      maximizedViewModel.BlacklistedServicesInitialSelectionState = True
      maximizedViewModel.StoppedServicesInitialSelectionState = False
      maximizedViewModel.AllServicesInitialSelectionState = False
      maximizedViewModel.KernelDriversInitialSelectionState = False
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
