' Declares a tile class with an empty body, so all its behavior comes from CustomTile.
Imports System.Windows.Controls
Imports EvvaLin.Drawing

Namespace Views.Tiles.Data
Public Class ServicesDataTile
    Inherits IxbeDor.Classes.CustomTile

End Class
End Namespace
