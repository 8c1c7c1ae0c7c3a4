' Declares a tile class whose only content is its inheritance from CustomTile.
Imports System.Windows.Controls
Imports EvvaLin.Drawing

Namespace Views.Tiles.Data
Public Class PrintersDataTile
    Inherits IxbeDor.Classes.CustomTile
End Class
End Namespace
