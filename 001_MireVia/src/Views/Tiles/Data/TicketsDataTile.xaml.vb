' Declares a tile class with an empty body that relies entirely on CustomTile for its behavior.
Imports System.Windows.Controls
Imports EvvaLin.Drawing

Namespace Views.Tiles.Data
Public Class TicketsDataTile
    Inherits IxbeDor.Classes.CustomTile

End Class
End Namespace
