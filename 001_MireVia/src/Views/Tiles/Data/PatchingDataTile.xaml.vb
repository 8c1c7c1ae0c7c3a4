' Declares a tile class that adds no members and inherits everything from CustomTile.
Imports System.Windows.Controls
Imports EvvaLin.Drawing

Namespace Views.Tiles.Data
Public Class PatchingDataTile
    Inherits IxbeDor.Classes.CustomTile
End Class
End Namespace
