' Top-level roles tile: it hands the tile's localized title, type, category and icon to the base
' class and identifies itself by the roles GUID. It builds the minimized, normal and maximized
' state view models on first use and exposes three header commands. Each command runs the matching
' filter command on the maximized view model and then switches the tile to the maximized state, so
' a click on the smaller tile opens the full list already filtered. The tile is always marked
' accessible.
Imports IxbeDor.Classes
Imports IxbeDor.Integrations.Interfaces
Imports MireVia.ComputerScreen.Classes
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Normal
Imports MireVia.Localization
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor.Services
Imports System.Windows.Input
Imports IxbeDor

Namespace ComputerScreen.ViewModels.Tiles.Data
    Public Class RolesDataTileViewModel
        Inherits ComputerScreenDTVMBase

        ''' <summary>
        ''' Built once with the tile, so a binding always gets the same command instance; each wraps
        ''' one of the private Filter…Action methods below.
        ''' </summary>
        Private _filterActiveRolesCommand As ICommand = New RelayCommand(AddressOf FilterActiveRolesAction, Nothing, Nothing, False, Nothing)
        Private _filterUndetectedRolesCommand As ICommand = New RelayCommand(AddressOf FilterUndetectedRolesAction, Nothing, Nothing, False, Nothing)
        Private _filterIgnoredRolesCommand As ICommand = New RelayCommand(AddressOf FilterIgnoredRolesAction, Nothing, Nothing, False, Nothing)

        ''' <summary>
        ''' Handles the tile's three main options for minimized, normal, and maximized
        ''' </summary>
        Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
            MyBase.New(LocalizationService.Instance.GetString("RolesTile", "RolesTileTitle", True), IxbeDor.Classes.Constants.DataTileType.Status, IxbeDor.Classes.Constants.DataTileCategory.Operations, IxbeDor.Classes.Constants.Icons.DT_Roles, generalComputerInfo, unitOfWorkFactory, dialogService)
        End Sub

        Public Overrides ReadOnly Property Guid As Guid
            Get
                Return IxbeDor.Classes.Constants.RolesTileGUID
            End Get
        End Property

        ''' <summary>
        ''' The minimized datatile view that goes with this Tile
        ''' </summary>
        Public Overrides ReadOnly Property MinimizedViewModel As IDataTileStateViewModel
            Get
                ' Created on first access and then reused, so each state view model is built only
                ' when first needed and the tile keeps one instance of each for its lifetime.
                If _minimizedViewModel Is Nothing Then
                    _minimizedViewModel = New Minimized.RolesMinimizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                End If
                Return _minimizedViewModel
            End Get
        End Property

        ''' <summary>
        ''' The normal datatile view that goes with this Tile
        ''' </summary>
        Public Overrides ReadOnly Property NormalViewModel As IDataTileStateViewModel
            Get
                If _normalViewModel Is Nothing Then
                    _normalViewModel = New Normal.RolesNormalDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                End If
                Return _normalViewModel
            End Get
        End Property

        ''' <summary>
        ''' The maximized datatile view that goes with this Tile
        ''' </summary>
        Public Overrides ReadOnly Property MaximizedViewModel As IDataTileStateViewModel
            Get
                ' The filter actions below also read this property, so they create the maximized
                ' view model if it does not exist yet, even before the tile has ever been
                ' maximized.
                If _maximizedViewModel Is Nothing Then
                    _maximizedViewModel = New Maximized.RolesMaximizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                End If
                Return _maximizedViewModel
            End Get
        End Property

        ''' <summary>
        ''' The documentation link for this tile that will be opened by the help button.
        ''' </summary>
        Public Overrides ReadOnly Property DataTileDocumentationLink As String
            Get
                Return "https://docs.example/?cid=Detected_Roles&psa=1"
            End Get
        End Property

        ''' <summary>
        ''' Filter Active Roles Security Command
        ''' </summary>
        Public ReadOnly Property FilterActiveRolesCommand As ICommand
            Get
                Return _filterActiveRolesCommand
            End Get
        End Property

        ''' <summary>
        ''' The command parameter is ignored and the maximized filter runs with Nothing; the filter
        ''' is applied before State changes, so the maximized view already holds the filtered list
        ''' when it is shown.
        ''' </summary>
        Private Sub FilterActiveRolesAction(sender As Object)
            If MaximizedViewModel IsNot Nothing Then
                ' DirectCast depends on the getter above returning a
                ' RolesMaximizedDataTileViewModel; any other type here would throw
                ' InvalidCastException.
                DirectCast(MaximizedViewModel, Maximized.RolesMaximizedDataTileViewModel).FilterActiveRolesCommand.Execute(Nothing)
                State = IxbeDor.Classes.Constants.DataTileState.Maximized
            End If
        End Sub

        ''' <summary>
        ''' Filter Undetected Roles Security Command
        ''' </summary>
        Public ReadOnly Property FilterUndetectedRolesCommand As ICommand
            Get
                Return _filterUndetectedRolesCommand
            End Get
        End Property

        ''' <summary>
        ''' Same pattern as FilterActiveRolesAction, forwarding to the undetected-roles filter and
        ''' ignoring the command parameter.
        ''' </summary>
        Private Sub FilterUndetectedRolesAction(sender As Object)
            If MaximizedViewModel IsNot Nothing Then
                DirectCast(MaximizedViewModel, Maximized.RolesMaximizedDataTileViewModel).FilterUndetectedRolesCommand.Execute(Nothing)
                State = IxbeDor.Classes.Constants.DataTileState.Maximized
            End If
        End Sub

        ''' <summary>
        ''' Filter Ignored Roles SecurityCommand
        ''' </summary>
        Public ReadOnly Property FilterIgnoredRolesCommand As ICommand
            Get
                Return _filterIgnoredRolesCommand
            End Get
        End Property

        ''' <summary>
        ''' Same pattern again, forwarding to the ignored-roles filter before switching the tile to
        ''' Maximized.
        ''' </summary>
        Private Sub FilterIgnoredRolesAction(sender As Object)
            If MaximizedViewModel IsNot Nothing Then
                DirectCast(MaximizedViewModel, Maximized.RolesMaximizedDataTileViewModel).FilterIgnoredRolesCommand.Execute(Nothing)
                State = IxbeDor.Classes.Constants.DataTileState.Maximized
            End If
        End Sub
        ''' <summary>
        ''' Sets IsAccessible with no platform or data check, so the roles tile counts as accessible
        ''' for every computer.
        ''' </summary>
        Public Overrides Sub CheckAccessibility()
            IsAccessible = True
        End Sub
    End Class
End Namespace
