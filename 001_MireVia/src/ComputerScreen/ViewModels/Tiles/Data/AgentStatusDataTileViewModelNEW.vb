' Describes the agent status monitor tile: its localized title, category, icon and fixed
' identifier, and the three view models that render it minimized, normal and maximized. Each state
' view model is built on first read from the computer info, unit-of-work factory and dialog
' service passed to the constructor. It is then cached in a base-class field so later reads reuse
' it. The tile reports itself accessible with no condition.
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Normal
Imports IxbeDor.Classes
Namespace ComputerScreen.ViewModels.Tiles.Data
    Public Class AgentStatusDataTileViewModelNEW
        Inherits ComputerScreenDTVMBase

#Region "Constructors"

        Public Sub New(generalComputerInfo As ComputerScreen.Classes.GeneralComputerInfo,
                       unitOfWorkFactory As IUnitOfWorkFactory,
                       dialogService As IDialogService)
            ' The title is looked up from the localization service once, when the tile is built,
            ' and handed to the base constructor.
            MyBase.New(Localization.LocalizationService.Instance.GetString("AgentStatusTile", "AgentStatusTileTitle", True),
                       Constants.DataTileType.Data,
                       Constants.DataTileCategory.Monitors,
                       Constants.Icons.AgentStatus,
                       generalComputerInfo,
                       unitOfWorkFactory,
                       dialogService)
        End Sub

#End Region

#Region "Properties"

        Public Overrides ReadOnly Property Guid As System.Guid
            Get
                Return Constants.AgentStatusTileGUID
            End Get
        End Property

        Public Overrides ReadOnly Property MinimizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
            Get
                ' Created on first read and cached in the base field, so repeated reads return the
                ' same instance while the field stays set.
                If _minimizedViewModel Is Nothing Then _minimizedViewModel = New ViewModels.Tiles.Data.Minimized.AgentStatusMinimizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                Return _minimizedViewModel
            End Get
        End Property
        Public Overrides ReadOnly Property NormalViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
            Get
                If _normalViewModel Is Nothing Then _normalViewModel = New AgentStatusNormalDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                Return _normalViewModel
            End Get
        End Property

        Public Overrides ReadOnly Property MaximizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
            Get
                If _maximizedViewModel Is Nothing Then _maximizedViewModel = New ViewModels.Tiles.Data.Maximized.AgentStatusMaximizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                Return _maximizedViewModel
            End Get
        End Property

        Public Overrides ReadOnly Property DataTileDocumentationLink As String
            Get
                ' Returns a fixed address for this tile's help page.
                Return "https://docs.velriren.com/?cid=Agent_Status&psa=1"
            End Get
        End Property

#End Region

#Region "Methods"

        'Checks if datatile requires RMM
        Public Overrides Sub CheckAccessibility()
            ' Sets the base flag to True without checking anything, so this method never marks the
            ' tile inaccessible.
            isAccessible = True
        End Sub

#End Region

    End Class
End Namespace
