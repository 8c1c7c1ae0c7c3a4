' Processes tile deriving from CustomTile, with an empty code-behind class body.
Namespace ComputerScreen.Views.Tiles.Data

Public Class ProcessesDataTileNEW : Inherits IxbeDor.Classes.CustomTile

End Class
End Namespace
