' Message naming a tile source and a computer id for resetting data tiles. DataTileSource has a
' single value, ComputerScreen, and any tags are passed to the base constructor.
Imports System.Collections.Generic

Namespace MessagingService.Events.UIEvents.ComputerScreen
  Public Class ResetDataTilesEventMessage
    Inherits EventMessageBase

    Private _tileSource As DataTileSource
    Private _computerId As Integer

    Public Enum DataTileSource
      ComputerScreen
    End Enum

    Public Sub New(tileSource As DataTileSource, computerId As Integer, Optional tags As IEnumerable(Of String) = Nothing)
      MyBase.New(tags)
      _tileSource = tileSource
      _computerId = computerId
    End Sub

    Public ReadOnly Property TileSource As DataTileSource
      Get
        Return _tileSource
      End Get
    End Property

    Public ReadOnly Property ComputerId As Integer
      Get
        Return _computerId
      End Get
    End Property
  End Class
End Namespace
