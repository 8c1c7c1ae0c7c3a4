' Describes the antivirus security tile, which has only minimized and normal states. Those two
' view models are built on first read from the constructor's computer info, unit-of-work factory
' and dialog service, then cached in base-class fields. The maximized view model is always Nothing
' and IsMaximizable is False, so changing one of these needs the other changed to match.
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Normal
Imports IxbeDor.Classes
Namespace ComputerScreen.ViewModels.Tiles.Data
    Public Class AntivirusDataTileViewModelNEW
        Inherits ComputerScreenDTVMBase

#Region "Constructors"

        Public Sub New(generalComputerInfo As ComputerScreen.Classes.GeneralComputerInfo,
                       unitOfWorkFactory As IUnitOfWorkFactory,
                       dialogService As IDialogService)
            ' The Security category sets this tile apart from the agent status and alerts tiles,
            ' which use Monitors.
            MyBase.New(Localization.LocalizationService.Instance.GetString("AntiVirusTile", "AntiVirusTileTitle", True),
                       Constants.DataTileType.Data,
                       Constants.DataTileCategory.Security,
                       Constants.Icons.AntiVirus,
                       generalComputerInfo,
                       unitOfWorkFactory,
                       dialogService)
        End Sub

#End Region

#Region "Properties"

        Public Overrides ReadOnly Property Guid As System.Guid
            Get
                Return Constants.AntivirusTileGUID
            End Get
        End Property


        Public Overrides ReadOnly Property MinimizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
            Get
                If _minimizedViewModel Is Nothing Then _minimizedViewModel = New ViewModels.Tiles.Data.Minimized.AntivirusMinimizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                Return _minimizedViewModel
            End Get
        End Property

        Public Overrides ReadOnly Property NormalViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
            Get
                ' Lazily created and cached like the minimized one, so repeated reads return the
                ' same instance while the field is set.
                If _normalViewModel Is Nothing Then _normalViewModel = New AntivirusNormalDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
                Return _normalViewModel
            End Get
        End Property

        Public Overrides ReadOnly Property MaximizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
            Get
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property DataTileDocumentationLink As String
            Get
                ' An empty string stands where the other tiles return a documentation address.
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property IsMaximizable As Boolean
            Get
                Return False
            End Get
        End Property

#End Region

#Region "Methods"

        'Checks if datatile requires RMM
        Public Overrides Sub CheckAccessibility()
            ' Sets the tile accessible unconditionally, as the other tiles here do.
            isAccessible = True
        End Sub

#End Region

    End Class
End Namespace
