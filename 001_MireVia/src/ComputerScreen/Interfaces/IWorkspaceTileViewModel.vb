Imports System.Collections.ObjectModel
Imports System.Windows.Input

Namespace ComputerScreen
''' <summary>
''' A workspace tile of the computer screen: what the tile shows and the command its click runs.
''' </summary>
Public Interface IWorkspaceTileViewModel
    Property IsAccessible As Boolean
    Property Icon As IxbeDor.Classes.Constants.Icons
    Property IsVisible As Boolean
    ReadOnly Property Name As String
    ReadOnly Property TileClickCommand As ICommand
    Property DataTileGuids As IEnumerable(Of Guid)
    Property NavigationCommands As ObservableCollection(Of Object)
    ReadOnly Property Guid As Guid
    Property IsActive As Boolean
    Property IsEnabled As Boolean
End Interface
End Namespace
