Namespace ComputerScreen.Interfaces
    ''' <summary>
    ''' A tile that asks the computer screen to maximize a tile (its own or another, such as the
    ''' storage tile for the hardware tile).
    ''' </summary>
    Public Interface IMaximizeTiles
        Event MaximizeTile As EventHandler(Of MaximizeTileEventArgs)
    End Interface

    ''' <summary>
    ''' Which tile to maximize, by its tile GUID.
    ''' </summary>
    Public Class MaximizeTileEventArgs
        Inherits EventArgs

        Public Sub New(tileGuid As Guid)
            Me.TileGuid = tileGuid
        End Sub

        Public ReadOnly Property TileGuid As Guid
    End Class
End Namespace
