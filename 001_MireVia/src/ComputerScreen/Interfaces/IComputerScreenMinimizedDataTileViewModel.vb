Namespace ComputerScreen.Interfaces
    ''' <summary>
    ''' The minimized state of a tile: the state view model's members only (it loads no data of its
    ''' own, see ComputerScreenMinimizedDataTileViewModelBase).
    ''' </summary>
    Public Interface IComputerScreenMinimizedDataTileViewModel
        Inherits IComputerScreenDataTileStateViewModel
    End Interface
End Namespace
