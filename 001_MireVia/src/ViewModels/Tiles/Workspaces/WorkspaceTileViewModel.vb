' Represents one workspace tile for a WPF view through IWorkspaceTileViewModel. Name, glyph, click
' command and the list of data tile GUIDs can be set only through the four-argument constructor
' and are read-only afterwards. Because the class derives from DependencyObject, instances belong
' to the thread that creates them. Sizes, visibility, accessibility and maximized state are plain
' settable properties that raise no change events here.
Imports System.Windows
Imports MireVia.Interfaces

Namespace ViewModels.Tiles.Workspaces
    Public Class WorkspaceTileViewModel
        Inherits DependencyObject

        Implements IWorkspaceTileViewModel

        Public Property Accessibility As Boolean Implements IWorkspaceTileViewModel.Accessibility

        Private _glyph As Object

        Public ReadOnly Property Glyph As Object Implements IWorkspaceTileViewModel.Glyph
            Get
                Return _glyph
            End Get
        End Property

        Public Property GlyphHeight As Double Implements IWorkspaceTileViewModel.GlyphHeight

        Public Property GlyphWidth As Double Implements IWorkspaceTileViewModel.GlyphWidth

        Private _name As String

        Public ReadOnly Property Name As String Implements IWorkspaceTileViewModel.Name
            Get
                Return _name
            End Get
        End Property
        Private _tileClickCommand As Input.ICommand

        Public ReadOnly Property TileClickCommand As Input.ICommand Implements IWorkspaceTileViewModel.TileClickCommand
            Get
                Return _tileClickCommand
            End Get
        End Property

        Public Property Visibility As Boolean Implements IWorkspaceTileViewModel.Visibility

        Private _dataTileGuids As IList(Of Guid)

        Public ReadOnly Property DataTileGuids As IList(Of Guid) Implements IWorkspaceTileViewModel.DataTileGuids
            Get
                ' Creates an empty list on first read when none was supplied, as after the
                ' parameterless constructor or a Nothing argument, and returns that same list
                ' afterwards. A supplied list is returned as is, so the caller and this tile share
                ' one list instance.
                If _dataTileGuids Is Nothing Then
                    _dataTileGuids = New List(Of Guid)
                End If
                Return _dataTileGuids
            End Get
        End Property

        Public Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements IWorkspaceTileViewModel.PropertyChanged

        Private _guid As Guid

        Public ReadOnly Property Guid As Guid
            Get

            End Get
        End Property

        ''' <summary>
        ''' Leaves name, glyph and command as Nothing, the size properties at 0 and every Boolean
        ''' property False.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Stores each argument directly without copying, so the tile keeps using the caller's list
        ''' and command objects.
        ''' </summary>
        Public Sub New(name As String, glyph As Object, dataTileGuids As IList(Of Guid), tileClickCommand As Input.ICommand)
            _name = name
            _glyph = glyph
            _dataTileGuids = dataTileGuids
            _tileClickCommand = tileClickCommand
        End Sub

        Public Property IsMaximized As Boolean Implements IWorkspaceTileViewModel.IsMaximized
    End Class
End Namespace
