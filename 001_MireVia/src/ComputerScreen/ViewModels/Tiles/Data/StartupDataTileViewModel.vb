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
''' <summary>
''' Tile for the startup items on one computer. It is only shown for Windows machines.
''' </summary>
Public Class StartupDataTileViewModel : Inherits ComputerScreenDTVMBase
  ''' <summary>
  ''' The base arguments match the software tile's apart from title and icon, and no refresh flag is
  ''' set afterwards.
  ''' </summary>
  Public Sub New(generalComputerInfo As GeneralComputerInfo,
                 unitOfWorkFactory As IUnitOfWorkFactory,
                 dialogService As IDialogService)
    MyBase.New(LocalizationService.Instance.GetString("StartupTile", "StartupTileTitle", True), DataTileType.Informational, DataTileCategory.Additional, IxbeDor.Classes.Constants.Icons.StartupIcon, generalComputerInfo, unitOfWorkFactory, dialogService)
  End Sub
  Public Overrides ReadOnly Property Guid As Guid
    Get
      ' A fixed identifier, shared by every instance, that marks this kind of tile.
      Return StartupTileGUID
    End Get
  End Property
  Public Overrides ReadOnly Property MinimizedViewModel As IDataTileStateViewModel
    Get
      ' Each state view model is created once on first read and cached in the base field, and
      ' later reads return that instance.
      If Me._minimizedViewModel Is Nothing Then
        Me._minimizedViewModel = New StartupMinimizedDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If

      Return Me._minimizedViewModel
    End Get
  End Property
  Public Overrides ReadOnly Property NormalViewModel As IDataTileStateViewModel
    Get
      If Me._normalViewModel Is Nothing Then
        Me._normalViewModel = New StartupNormalDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If
      Return Me._normalViewModel
    End Get
  End Property
  Public Overrides ReadOnly Property MaximizedViewModel As IDataTileStateViewModel
    Get
      If Me._maximizedViewModel Is Nothing Then
        ' OpenTileAction does not read this property, so maximizing alone does not build this view
        ' model; it is built the first time something reads the property.
        Me._maximizedViewModel = New StartupMaximizedDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If

      Return Me._maximizedViewModel
    End Get
  End Property

  Overrides ReadOnly Property DataTileDocumentationLink() As String
    Get
      Return "https://docs.vendor.example/?cid=Startup&psa=1"
    End Get
  End Property

#Region "Commands"

  ''' <summary>
  ''' Unlike the other tiles' Open commands, this sets no filter before maximizing.
  ''' </summary>
  Public ReadOnly Property OpenTileCommand As ICommand = New RelayCommand(AddressOf OpenTileAction, Nothing, Nothing, False, Nothing)
  ''' <summary>
  ''' The parameter is unused. Only State changes, and the maximized view model's content is left as
  ''' it is.
  ''' </summary>
  Private Sub OpenTileAction(param As Object)
    Me.State = DataTileState.Maximized
  End Sub

#End Region

  ''' <summary>
  ''' IsAccessible is not set here. Visibility is recomputed from IsWindows on each call, so a
  ''' change in IsWindows shows only after this method runs again.
  ''' </summary>
  Public Overrides Sub CheckAccessibility()
    ' Controls visibility, not accessibility. On a non-Windows computer the tile is hidden, not
    ' just disabled.
    Me.IsVisible = Me.GeneralComputerInfo.IsWindows
  End Sub
End Class
End Namespace
