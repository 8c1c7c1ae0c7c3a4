' Declares a tile class with no members, so it behaves exactly as CustomTile does.
Imports System.Windows.Controls
Imports EvvaLin.Drawing
Imports EvvaLin.Controls

Namespace Views.Tiles.Data
Public Class NetworkProbeDataTile
    Inherits IxbeDor.Classes.CustomTile
End Class
End Namespace
