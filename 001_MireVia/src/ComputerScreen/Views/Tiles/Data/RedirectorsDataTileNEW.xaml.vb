Imports IxbeDor.Classes
Namespace ComputerScreen.Views.Tiles.Data
''' <summary>
''' The redirectors tile that TileWrapper creates with the other data tiles; like its siblings it
''' adds nothing to CustomTile.
''' </summary>
Public Class RedirectorsDataTileNEW
    Inherits CustomTile
End Class
End Namespace
