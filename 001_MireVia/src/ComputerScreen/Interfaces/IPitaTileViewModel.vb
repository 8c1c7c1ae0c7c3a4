Namespace ComputerScreen.Interfaces
    ''' <summary>
    ''' Marks a tile that has no maximized view of its own and hands maximizing on to another tile
    ''' (the storage tile opens the hardware tile's drives): the computer screen neither lists it
    ''' among the minimized tiles nor maximizes it itself.
    ''' </summary>
    Public Interface IPitaTileViewModel
    End Interface
End Namespace
