' Declares a tile class that inherits CustomTile and adds no members of its own.
Imports IxbeDor.Classes
Namespace ComputerScreen.Views.Tiles.Data
Public Class TicketsDataTileNEW
    Inherits CustomTile
End Class
End Namespace
