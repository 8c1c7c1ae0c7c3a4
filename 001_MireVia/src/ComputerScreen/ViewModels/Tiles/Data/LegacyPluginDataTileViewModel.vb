' Wraps a TabPage as a data tile of type LegacyPlugin. The tab's Name becomes the title, no
' unit-of-work factory or dialog service is passed to the base, and visibility is copied from the
' tab once at construction. The tile has no minimized, normal or maximized view model and an empty
' documentation link. It keeps the tab and a close callback that callers read through read-only
' properties, and its Guid is generated per instance.
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data.BaseClasses
Imports EvvaLin.Data.Access.Interfaces
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Services
Imports IxbeDor.Integrations.Interfaces


Imports MireVia.ComputerScreen.Classes

Namespace ComputerScreen.ViewModels.Tiles.Data
Public Class LegacyPluginDataTileViewModel
    Inherits ComputerScreenDTVMBase

#Region "Constructor"
    ''' <summary>
    ''' tab must not be Nothing, because tab.Name is read in the call to the base constructor.
    ''' </summary>
    Public Sub New(generalComputerInfo As GeneralComputerInfo, tab As TabPage, onClose As Action(Of Integer))
        MyBase.New(tab.Name, IxbeDor.Classes.Constants.DataTileType.LegacyPlugin, IxbeDor.Classes.Constants.DataTileCategory.Common, IxbeDor.Classes.Constants.Icons.Empty, generalComputerInfo, Nothing, Nothing)

        _tabPage = tab
        _onClose = onClose

        ' Copied once, so later changes to the tab's Visible do not reach the tile.
        IsVisible = _tabPage.Visible
    End Sub

#End Region

#Region "Accessibility"
    ''' <summary>
    ''' Empty, so IsVisible keeps the value taken from the tab in the constructor.
    ''' </summary>
    Public Overrides Sub CheckAccessibility()
    End Sub

#End Region

#Region "Additional Properties"
    Public ReadOnly Property TabPage As TabPage
        Get
            Return _tabPage
        End Get
    End Property

    Public ReadOnly Property OnClose As Action(Of Integer)
        Get
            Return _onClose
        End Get
    End Property

#End Region

#Region "Identification Properties"
    Public Overrides ReadOnly Property [Guid] As Guid
        Get
            ' Generated per instance, so two tiles wrapping the same tab get different
            ' identifiers, and no identifier persists across runs.
            Return _guid
        End Get
    End Property
#End Region

#Region "ViewModel Properties"
    Public Overrides ReadOnly Property MinimizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
        Get
            ' All three state view models return Nothing for this tile type.
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property NormalViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property MaximizedViewModel As IxbeDor.Integrations.Interfaces.IDataTileStateViewModel
        Get
            Return Nothing
        End Get
    End Property

#End Region

#Region "Documentation Property & Method"
    Public Overrides ReadOnly Property DataTileDocumentationLink As String
        Get
            Return ""
        End Get
    End Property

#End Region

    Private _tabPage As TabPage
    Private _onClose As Action(Of Integer) 'The function to call when this page is removed.  Integer is the page's index.
    ''' <summary>
    ''' Assigned during construction, before any code can read Guid.
    ''' </summary>
    Dim _guid As Guid = System.Guid.NewGuid()
End Class
End Namespace
