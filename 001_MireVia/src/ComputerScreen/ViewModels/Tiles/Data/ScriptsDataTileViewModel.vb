' Builds the Scripts tile on the computer screen. It hands the tile's localized title, monitoring
' category and icon to the shared base and returns the tile's Guid. It creates one minimized, one
' normal and one maximized state view model on demand, each from the same computer info,
' unit-of-work factory and dialog service. Each command first prepares the maximized view model,
' by running one of its view-switching commands and, for a single script, adding filter criteria,
' and only then sets State to Maximized. Whether the tile is visible depends on the user's
' scripts-tile view permission.
Imports System.Windows.Input
Imports DevExpress.Data.Filtering
Imports EvvaLin.Data.Access.Interfaces
Imports EvvaLin.Data.Access.ViewModels
Imports EvvaLinCommon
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
Public Class ScriptsDataTileViewModel : Inherits ComputerScreenDTVMBase
  Public Sub New(generalComputerInfo As GeneralComputerInfo,
                 unitOfWorkFactory As IUnitOfWorkFactory,
                 dialogService As IDialogService)
    MyBase.New(LocalizationService.Instance.GetString("ScriptsTile", "ScriptsTileTitle", True), DataTileType.Informational, DataTileCategory.Monitoring, IxbeDor.Classes.Constants.Icons.ScriptsIcon, generalComputerInfo, unitOfWorkFactory, dialogService)

    ' Turns on the base flag _refreshOnMaximized, which the Services tile also sets but the Self
    ' Collection tile does not.
    Me._refreshOnMaximized = True
  End Sub
  Public Overrides ReadOnly Property Guid As Guid
    Get
      Return ScriptsTileGUID
    End Get
  End Property
  Public Overrides ReadOnly Property MinimizedViewModel As IDataTileStateViewModel
    Get
      ' Each state view model is built on first read and kept in the base field, so later reads
      ' return the same instance.
      If _minimizedViewModel Is Nothing Then
        Me._minimizedViewModel = New ScriptsMinimizedDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If

      Return Me._minimizedViewModel
    End Get
  End Property
  Public Overrides ReadOnly Property NormalViewModel As IDataTileStateViewModel
    Get
      If _normalViewModel Is Nothing Then
        Me._normalViewModel = New ScriptsNormalDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If
      Return Me._normalViewModel
    End Get
  End Property
  Public Overrides ReadOnly Property MaximizedViewModel As IDataTileStateViewModel
    Get
      ' The command handlers below read this property, so they always work on the one cached
      ' maximized instance, creating it if the tile has never been maximized.
      If Me._maximizedViewModel Is Nothing Then
        Me._maximizedViewModel = New ScriptsMaximizedDataTileViewModel(Me.GeneralComputerInfo, Me.UnitOfWorkFactory, Me.DialogService)
      End If

      Return Me._maximizedViewModel
    End Get
  End Property

  Overrides ReadOnly Property DataTileDocumentationLink() As String
    Get
      Return "https://docs.vendor.example/?cid=Scripts&psa=1"
    End Get
  End Property

#Region "Commands"

  Public ReadOnly Property OpenToRunningScriptsCommand As ICommand = New RelayCommand(AddressOf OpenToRunningScriptsAction, Nothing, Nothing, False, Nothing)
  Private Sub OpenToRunningScriptsAction(ByVal sender As Object)
    If Me.MaximizedViewModel IsNot Nothing Then
      ' CType expects the cached view model to be a ScriptsMaximizedDataTileViewModel, which is
      ' what the getter above creates.
      CType(Me.MaximizedViewModel, ScriptsMaximizedDataTileViewModel).ChangeToRunningScriptsCommand.Execute(Nothing)
      Me.State = DataTileState.Maximized
    End If
  End Sub

  Public ReadOnly Property OpenToFailedScriptsCommand As ICommand = New RelayCommand(AddressOf OpenToFailedScriptsAction, Nothing, Nothing, False, Nothing)
  Private Sub OpenToFailedScriptsAction(ByVal sender As Object)
    If Me.MaximizedViewModel IsNot Nothing Then
      CType(Me.MaximizedViewModel, ScriptsMaximizedDataTileViewModel).ChangeToFailedScriptsCommand.Execute(Nothing)
      Me.State = DataTileState.Maximized
    End If
  End Sub

  Public ReadOnly Property OpenToScriptCommand As ICommand = New RelayCommand(AddressOf OpenToScriptAction, Nothing, Nothing, False, Nothing)
  Private Sub OpenToScriptAction(param As Object)
    ' DirectCast throws if the parameter is any type other than ScriptStateViewModel, and a
    ' Nothing parameter leaves script as Nothing for the property reads below.
    Dim script As ScriptStateViewModel = DirectCast(param, ScriptStateViewModel)
    If Me.MaximizedViewModel IsNot Nothing Then
      Dim maximizedViewModel As ScriptsMaximizedDataTileViewModel =
          DirectCast(Me.MaximizedViewModel, ScriptsMaximizedDataTileViewModel)

      ' A script whose ScriptStateText is exactly "1" opens the failed-scripts view. Any other
      ' value opens the all-scripts view, narrowed to rows whose ScriptStateText equals "Result".
      If script.ScriptStateText = "1" Then
        maximizedViewModel.ChangeToFailedScriptsCommand.Execute(Nothing)
      Else
        maximizedViewModel.ChangeToAllScriptsCommand.Execute(Nothing)
        maximizedViewModel.ScriptsFilterCriteria = maximizedViewModel.ScriptsFilterCriteria And New BinaryOperator("ScriptStateText", "Result")
      End If
      ' Runs after the view-switching command, so the identifier condition is ANDed onto whatever
      ' criteria that command left. For example, in the else branch a script with
      ' RelevantIdentifier 42 ends with the previous criteria AND ScriptStateText = "Result" AND
      ' RelevantIdentifier = 42.
      maximizedViewModel.ScriptsFilterCriteria = maximizedViewModel.ScriptsFilterCriteria _
                                                 And New BinaryOperator("RelevantIdentifier", script.RelevantIdentifier)
      ' State changes last, so the view and filter are already set on the maximized view model
      ' when the tile switches.
      Me.State = DataTileState.Maximized
    End If
  End Sub

#End Region

  Public Overrides Sub CheckAccessibility()
    ' Sets IsVisible from the View_Tiles_Scripts_Registered permission, rather than IsAccessible
    ' as the other tiles here do.
    Me.IsVisible = g_Permissions.SystemAccess(PermissionsManager.UserPermissions.View_Tiles_Scripts_Registered)
  End Sub
End Class
End Namespace
