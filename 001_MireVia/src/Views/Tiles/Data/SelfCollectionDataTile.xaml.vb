' Declares a tile class that adds no members beyond what CustomTile provides.
Imports System.Windows.Controls
Imports EvvaLin.Drawing

Namespace Views.Tiles.Data
Public Class SelfCollectionDataTile
    Inherits IxbeDor.Classes.CustomTile
End Class
End Namespace
