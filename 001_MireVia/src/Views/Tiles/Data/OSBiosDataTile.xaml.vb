' Declares a tile class that relies entirely on CustomTile for its behavior.
Imports System.Windows.Controls
Imports EvvaLin.Drawing

Namespace Views.Tiles.Data
Public Class OSBiosDataTile
    Inherits IxbeDor.Classes.CustomTile
End Class
End Namespace
