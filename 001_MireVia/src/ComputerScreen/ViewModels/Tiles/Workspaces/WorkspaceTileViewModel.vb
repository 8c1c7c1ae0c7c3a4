' View model for a workspace tile. It holds the workspace's identity, name and icon, the GUIDs of
' its data tiles, its navigation entries and the command run when the tile is clicked. The
' parameterless constructor leaves a freshly generated GUID and empty defaults. The full
' constructor replaces them with the caller's values. Name and TileClickCommand have no setters,
' so only that constructor can supply them.
Imports System.Collections.ObjectModel
Imports System.Windows.Input
Imports IxbeDor
Imports IxbeDor.Classes
Imports IxbeDor.Integrations.Interfaces

Namespace ComputerScreen.ViewModels.Tiles.Workspaces

  Public Class WorkspaceTileViewModel
    Inherits ViewModelBase
    Implements IWorkspaceTileViewModel

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The GUID, name, tile GUIDs and click command are written to fields directly.
    ''' NavigationCommands and Icon go through their property setters, so only NavigationCommands
    ''' passes through SetProperty.
    ''' </summary>
    Public Sub New(guid As Guid, name As String, dataTileGuids As IEnumerable(Of Guid), NavigationCommands As ObservableCollection(Of Object), Icon As Constants.Icons, tileClickCommand As ICommand)

      _guid = guid
      _name = name
      _dataTileGuids = dataTileGuids
      Me.NavigationCommands = NavigationCommands
      Me.Icon = Icon
      _tileClickCommand = tileClickCommand

    End Sub

    ''' <summary>
    ''' IsAccessible, Icon and IsVisible are auto-properties, so assigning them bypasses
    ''' SetProperty.
    ''' </summary>
    Public Property IsAccessible As Boolean Implements IWorkspaceTileViewModel.IsAccessible


    Public Property Icon As Constants.Icons Implements IWorkspaceTileViewModel.Icon


    Public Property IsVisible As Boolean Implements IWorkspaceTileViewModel.IsVisible


    Private _name As String
    Public ReadOnly Property Name As String Implements IWorkspaceTileViewModel.Name
      Get
        Return _name
      End Get
    End Property


    Private _tileClickCommand As ICommand
    Public ReadOnly Property TileClickCommand As ICommand Implements IWorkspaceTileViewModel.TileClickCommand
      Get
        Return _tileClickCommand
      End Get
    End Property


    Private _dataTileGuids As IEnumerable(Of Guid)
    Public Property DataTileGuids As IEnumerable(Of Guid) Implements IWorkspaceTileViewModel.DataTileGuids
      Get
        ' Substitutes an empty list when nothing was supplied, so enumeration never meets Nothing.
        If _dataTileGuids Is Nothing Then _dataTileGuids = New List(Of Guid)
        Return _dataTileGuids
      End Get
      Set(value As IEnumerable(Of Guid))
        SetProperty(_dataTileGuids, value, "DataTileGuids")
      End Set
    End Property


    Private _navigationCommands As ObservableCollection(Of Object)
    Public Property NavigationCommands As ObservableCollection(Of Object) Implements IWorkspaceTileViewModel.NavigationCommands
      Get
        ' Lazily created, so callers can add entries to a tile built with the parameterless
        ' constructor.
        If _navigationCommands Is Nothing Then _navigationCommands = New ObservableCollection(Of Object)
        Return _navigationCommands
      End Get
      Set(value As ObservableCollection(Of Object))
        SetProperty(_navigationCommands, value, "NavigationCommands")
      End Set
    End Property

    ''' <summary>
    ''' Each instance starts with a random GUID. The full constructor overwrites it with the
    ''' caller's value.
    ''' </summary>
    Private _guid As Guid = Guid.NewGuid
    Public ReadOnly Property Guid As Guid Implements IWorkspaceTileViewModel.Guid
      Get
        Return _guid
      End Get
    End Property

    Private _isActive As Boolean
    Public Property IsActive As Boolean Implements IWorkspaceTileViewModel.IsActive
      Get
        Return _isActive
      End Get
      Set(value As Boolean)
        SetProperty(_isActive, value, NameOf(IsActive))
      End Set
    End Property

    ''' <summary>
    ''' Tiles start enabled; IsActive, by contrast, starts False.
    ''' </summary>
    Private _isEnabled As Boolean = True
    Public Property IsEnabled As Boolean Implements IWorkspaceTileViewModel.IsEnabled
      Get
        Return _isEnabled
      End Get
      Set(value As Boolean)
        SetProperty(_isEnabled, value, NameOf(IsEnabled))
      End Set
    End Property

    Private Sub HandleNavigationItemClickAction(param As Object)

    End Sub

  End Class

End Namespace
