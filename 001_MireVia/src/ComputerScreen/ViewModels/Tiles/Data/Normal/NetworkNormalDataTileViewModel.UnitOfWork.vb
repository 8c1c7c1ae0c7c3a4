Imports EvvaLin.Data.Access.Interfaces

Namespace ComputerScreen.ViewModels.Tiles.Data.Normal
    Partial Public Class NetworkNormalDataTileViewModel

        ''' <summary>
        ''' The unit of work of the tile's last load (SetProperties takes a new one each time).
        ''' </summary>
        Private Property UnitOfWork As IUnitOfWork

    End Class
End Namespace
