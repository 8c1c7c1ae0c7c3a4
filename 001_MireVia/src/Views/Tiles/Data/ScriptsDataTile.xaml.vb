' Declares a tile class that inherits all its behavior from CustomTile unchanged.
Imports System.Windows.Controls
Imports EvvaLin.Drawing

Namespace Views.Tiles.Data
Public Class ScriptsDataTile
    Inherits IxbeDor.Classes.CustomTile
End Class
End Namespace
