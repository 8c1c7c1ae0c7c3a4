Imports System.ComponentModel

Namespace Interfaces
''' <summary>
''' A workspace tile as ViewModels.Tiles.Workspaces.WorkspaceTileViewModel presents it: its name,
''' glyph and size, the data tiles it opens and the command a click on it runs.
''' </summary>
Public Interface IWorkspaceTileViewModel
    Inherits INotifyPropertyChanged

    Property Accessibility As Boolean
    ReadOnly Property Glyph As Object
    Property GlyphHeight As Double
    Property GlyphWidth As Double
    ReadOnly Property Name As String
    ReadOnly Property TileClickCommand As System.Windows.Input.ICommand
    Property Visibility As Boolean
    ReadOnly Property DataTileGuids As IList(Of Guid)
    Property IsMaximized As Boolean
End Interface
End Namespace
