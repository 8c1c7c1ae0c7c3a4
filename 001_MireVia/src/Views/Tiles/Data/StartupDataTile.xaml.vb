' Declares a tile class with an empty body that inherits all its behavior from CustomTile.
Imports System.Windows.Controls
Imports EvvaLin.Drawing

Namespace Views.Tiles.Data
Public Class StartupDataTile
    Inherits IxbeDor.Classes.CustomTile

End Class
End Namespace
