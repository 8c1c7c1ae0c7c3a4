' Navigation entry for a single data tile, carrying the tile's GUID and its workspace's GUID
' alongside the inherited command, text and visibility. Only the availability flag is routed
' through the base SetProperty. The two GUID setters write their fields directly.
Namespace ComputerScreen.ViewModels
  Public Class DataTileNavigationViewModel
    Inherits NavigationCommandViewModel

    ' <Summary>
    '   A specilized version of the NavigationCommandViewModel designed to represent a data tile
    ' </Summary>

    Private _DataTileGUID As Guid
    Public Property DataTileGUID As Guid
      Get
        Return _DataTileGUID
      End Get
      Set(value As Guid)
        _DataTileGUID = value
      End Set
    End Property

    Private _WorkspaceGUID As Guid
    Public Property WorkspaceGUID As Guid
      Get
        Return _WorkspaceGUID
      End Get
      Set(value As Guid)
        _WorkspaceGUID = value
      End Set
    End Property

    ''' <summary>
    ''' Starts as True, so a tile counts as available until something sets it otherwise.
    ''' </summary>
    Private _isDataTileAvailable As Boolean = True
    Public Property IsDataTileAvailable As Boolean
      Get
        Return _isDataTileAvailable
      End Get
      Set(value As Boolean)
        SetProperty(_isDataTileAvailable, value, NameOf(IsDataTileAvailable))
      End Set
    End Property

  End Class
End Namespace
