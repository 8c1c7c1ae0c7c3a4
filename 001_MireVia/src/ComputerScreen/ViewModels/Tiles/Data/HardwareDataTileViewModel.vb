' Data tile for a computer's hardware. The constructor passes a localized title, the Windows
' category and a gear icon to the base. The tile exposes minimized, normal and maximized hardware
' view models, each built on first read and then cached with the tile's computer info, factory and
' dialog service. It adds no commands, does not set _refreshOnMaximized, and is always marked
' accessible.
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Maximized
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Minimized
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.Normal
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Integrations.Interfaces
Imports IxbeDor.Services
Imports MireVia.ComputerScreen.Classes
Imports MireVia.Localization

Namespace ComputerScreen.ViewModels.Tiles.Data
Public Class HardwareDataTileViewModel
    Inherits ComputerScreenDTVMBase

#Region "Constructor"
    Public Sub New(generalComputerInfo As GeneralComputerInfo, unitOfWorkFactory As IUnitOfWorkFactory, dialogService As IDialogService)
        MyBase.New(LocalizationService.Instance.GetString("HardwareTile", "HardwareTileTitle", True), IxbeDor.Classes.Constants.DataTileType.View, IxbeDor.Classes.Constants.DataTileCategory.Windows, IxbeDor.Classes.Constants.Icons.Gear_8x8, generalComputerInfo, unitOfWorkFactory, dialogService)
    End Sub

#End Region

#Region "Identification Properties"

    ''' <summary>
    ''' The brackets are optional because Guid is not a reserved word; the property still overrides
    ''' the base Guid and returns a shared constant.
    ''' </summary>
    Public Overrides ReadOnly Property [Guid] As Guid
        Get
            Return IxbeDor.Classes.Constants.HardwareTileGUID
        End Get
    End Property

#End Region

#Region "ViewModel Properties"
    Public Overrides ReadOnly Property MinimizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
        Get
            ' Created on first read and kept in the base field, so every later read returns the
            ' same object; the normal and maximized getters do the same.
            If _minimizedViewModel Is Nothing Then _minimizedViewModel = New HardwareMinimizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
            Return _minimizedViewModel
        End Get
    End Property

    Public Overrides ReadOnly Property NormalViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
        Get
            If _normalViewModel Is Nothing Then _normalViewModel = New HardwareNormalDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
            Return _normalViewModel
        End Get
    End Property

    Public Overrides ReadOnly Property MaximizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
        Get
            If _maximizedViewModel Is Nothing Then _maximizedViewModel = New HardwareMaximizedDataTileViewModel(GeneralComputerInfo, UnitOfWorkFactory, DialogService)
            Return _maximizedViewModel
        End Get
    End Property

#End Region

#Region "Documentation Property & Method"
    Public Overrides ReadOnly Property DataTileDocumentationLink As String
        Get
            Return "https://docs.velriren.com/?cid=Hardware&psa=1"
        End Get
    End Property

#End Region

#Region "Accessibility"
    Public Overrides Sub CheckAccessibility()
        ' Set unconditionally, with no permission check.
        IsAccessible = True
    End Sub

#End Region

End Class
End Namespace
