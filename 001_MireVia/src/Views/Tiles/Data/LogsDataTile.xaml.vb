' Declares a tile class with no members of its own, so all its behavior comes from CustomTile.
Imports System.Windows.Controls
Imports EvvaLin.Drawing

Namespace Views.Tiles.Data
Public Class LogsDataTile
    Inherits IxbeDor.Classes.CustomTile
End Class
End Namespace
