' Builds the Storage tile, which has its own minimized and normal views but uses the hardware
' tile's maximized view model instead of one of its own. Every path to maximizing goes through
' MaximizeHardwareTile: the State setter, a tile click and the hard-drive command. That method
' maximizes the hardware tile given in the constructor, then runs the hard-drives command on that
' tile's maximized view model with a drive id. When the hardware tile is not accessible, nothing
' happens.
Imports System.Windows.Input
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Classes.Constants
Imports IxbeDor.Integrations.Classes
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.Interfaces
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Minimized
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Normal
Imports MireVia.Localization
Namespace ComputerScreen.ViewModels.Tiles.Data
Public Class StorageDataTileViewModel : Inherits ComputerScreenDTVMBase : Implements IMaximizeTiles, IPitaTileViewModel

#Region "Constructor & Properties"

  Public Sub New(generalComputerInfo As GeneralComputerInfo,
                 unitOfWorkFactory As IUnitOfWorkFactory,
                 hardwareViewModel As HardwareDataTileViewModel,
                 dialogService As IDialogService)
    MyBase.New(LocalizationService.Instance.GetString("HardDrivesTile", "HardDrivesTileTitle", True), DataTileType.Informational, DataTileCategory.Additional, IxbeDor.Classes.Constants.Icons.StorageIcon, generalComputerInfo, unitOfWorkFactory, dialogService)
    ' The hardware tile must not be Nothing, because MaximizedViewModel and every maximize path
    ' use it without checking.
    Me.HardwareDataTileViewModel = hardwareViewModel
  End Sub
  Public Overrides ReadOnly Property Guid As Guid
    Get
      Return StorageTileGUID
    End Get
  End Property
  Public ReadOnly HardwareDataTileViewModel As HardwareDataTileViewModel

  Public Event MaximizeTile As EventHandler(Of MaximizeTileEventArgs) Implements IMaximizeTiles.MaximizeTile
  Public Overrides ReadOnly Property MinimizedViewModel As IDataTileStateViewModel
    Get
      ' The minimized and normal view models are created on first read and cached in the base
      ' fields.
      If Me._minimizedViewModel Is Nothing Then
        Me._minimizedViewModel = New StorageMinimizedDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If

      Return Me._minimizedViewModel
    End Get
  End Property
  Public Overrides ReadOnly Property NormalViewModel As IDataTileStateViewModel
    Get
      If Me._normalViewModel Is Nothing Then
        Me._normalViewModel = New StorageNormalDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If
      Return Me._normalViewModel
    End Get
  End Property
  Public Overrides ReadOnly Property MaximizedViewModel As IDataTileStateViewModel
    Get
      ' Returns the hardware tile's maximized view model, so both tiles share one instance.
      Return Me.HardwareDataTileViewModel.MaximizedViewModel
    End Get
  End Property

  Overrides ReadOnly Property DataTileDocumentationLink() As String
    Get
      Return "https://docs.vendor.example/?cid=Storage&psa=1"
    End Get
  End Property

#End Region

#Region "Commands"

  Public ReadOnly Property OpenToHardDriveCommand As ICommand = New RelayCommand(AddressOf OpenToHardDriveAction, Nothing, Nothing, False, Nothing)
  Private Sub OpenToHardDriveAction(param As Object)
    ' The parameter must be a boxed Integer drive id. Nothing is ignored, and any other type makes
    ' DirectCast throw.
    If param IsNot Nothing AndAlso Me.HardwareDataTileViewModel.IsAccessible Then
      MaximizeHardwareTile(DirectCast(param, Integer))
    End If
  End Sub

  Public Overrides ReadOnly Property TileClickCommand As ICommand = New RelayCommand(AddressOf TileClickAction, Nothing, Nothing, False, Nothing)
  Private Sub TileClickAction(param As Object)
    ' A tile click passes no drive id, so MaximizeHardwareTile uses its default of 0.
    MaximizeHardwareTile()
  End Sub

  ''' <summary>
  ''' Reading returns the base state, but setting never stores a value on this tile. Maximized is
  ''' redirected to the hardware tile, and any other value is dropped.
  ''' </summary>
  Public Overrides Property State As DataTileState
    Get
      Return MyBase.State
    End Get
    Set(value As DataTileState)
      If value = DataTileState.Maximized Then
        MaximizeHardwareTile()
      End If
    End Set
  End Property

  Public Overrides Sub CheckAccessibility()

  End Sub

#End Region

#Region "Methods"

  ''' <summary>
  ''' An Integer parameter that defaults to Nothing receives 0, so callers without a drive pass 0 to
  ''' ChangeToHardDrivesCommand. The hardware tile is maximized before the command runs on its
  ''' maximized view model, and the DirectCast requires that view model to be a
  ''' HardwareMaximizedDataTileViewModel.
  ''' </summary>
  Private Sub MaximizeHardwareTile(Optional ByVal driveId As Integer = Nothing)
    If Me.HardwareDataTileViewModel.IsAccessible Then
      Me.HardwareDataTileViewModel.State = DataTileState.Maximized
      DirectCast(Me.HardwareDataTileViewModel.MaximizedViewModel, HardwareMaximizedDataTileViewModel).ChangeToHardDrivesCommand.Execute(driveId)
    End If
  End Sub

#End Region

End Class
End Namespace
