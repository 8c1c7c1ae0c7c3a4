' Declares a user control class with no code-behind members of its own.
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports IxbeDor.Integrations.Interfaces

Namespace ComputerScreen.Views.Tiles.Monitors
Public Class MonitorsNormalTileView
    Inherits UserControl
End Class
End Namespace
