' Declares a tile class whose behavior is entirely inherited from CustomTile.
Imports System.Windows.Controls
Imports EvvaLin.Drawing

Namespace Views.Tiles.Data
Public Class NetworkDataTile
    Inherits IxbeDor.Classes.CustomTile
End Class
End Namespace
