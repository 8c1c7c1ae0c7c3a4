Imports System.ComponentModel
Imports System.Windows.Input
Imports IxbeDor.Classes.Constants

Namespace Integrations.Interfaces
    ''' <summary>
    ''' The view model behind one state (minimized, normal, maximized) of a data tile.
    ''' </summary>
    Public Interface IDataTileStateViewModel
        Inherits INotifyPropertyChanged
        Property IsLoading As Boolean
        ''' <summary>
        ''' How old the data shown is, as text for the tile's footer.
        ''' </summary>
        ReadOnly Property DataAge As String
        ReadOnly Property RefreshCommand As ICommand
        ''' <summary>
        ''' Called on the computer screen's timer while the state is shown (ages, polling).
        ''' </summary>
        Sub Tick()
    End Interface

    ''' <summary>
    ''' A data tile of the computer screen: what it is, where it is listed, its state and the
    ''' view models of its three states.
    ''' </summary>
    Public Interface IDataTileViewModel
        Inherits INotifyPropertyChanged
        ReadOnly Property Guid As Guid
        ReadOnly Property ObjectId As Integer
        ReadOnly Property Name As String
        ReadOnly Property Icon As Icons
        ReadOnly Property Type As DataTileType
        ReadOnly Property Category As DataTileCategory
        Property State As DataTileState
        Property IsAccessible As Boolean
        Property IsVisible As Boolean
        ReadOnly Property TileClickCommand As ICommand
        ReadOnly Property MinimizedViewModel As IDataTileStateViewModel
        ReadOnly Property NormalViewModel As IDataTileStateViewModel
        ReadOnly Property MaximizedViewModel As IDataTileStateViewModel
        ''' <summary>
        ''' Sets IsAccessible from the user's permissions for the current computer.
        ''' </summary>
        Sub CheckAccessibility()
    End Interface

    ''' <summary>
    ''' The templates an add-on's data tile is drawn with, one per state.
    ''' </summary>
    Public Interface IDataTileView
        ReadOnly Property MinimizedContentTemplate As DataTemplate
        ReadOnly Property NormalContentTemplate As DataTemplate
        ReadOnly Property MaximizedContentTemplate As DataTemplate
    End Interface

    ''' <summary>
    ''' An add-on's data tile: it brings its view and is told the computer by id.
    ''' </summary>
    Public Interface IComputerScreenPluginDataTileViewModel
        Inherits IDataTileViewModel
        ReadOnly Property View As IDataTileView
        ''' <summary>
        ''' Hands the tile the console (plugin host) and the computer it shows.
        ''' </summary>
        Sub Initialize(host As EvvaLin.Interfaces.IControlCenter6, computerId As Integer)
        Function ChangeContext(computerId As Integer) As Task
    End Interface
End Namespace
