' Declares a tile class that adds nothing to CustomTile and inherits all its behavior.
Imports System.Windows.Controls
Imports EvvaLin.Drawing

Namespace Views.Tiles.Data
Public Class MonitorsDataTile
    Inherits IxbeDor.Classes.CustomTile
End Class
End Namespace
