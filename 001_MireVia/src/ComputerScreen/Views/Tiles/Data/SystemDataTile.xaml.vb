' Declares a tile class that inherits CustomTile, named by its full namespace, and adds no
' members.
Imports IxbeDor
Namespace ComputerScreen.Views.Tiles.Data
Public Class SystemDataTileNEW
    Inherits IxbeDor.Classes.CustomTile
End Class
End Namespace
