' Declares an empty view class with no members, base type or behavior of its own.
Namespace ComputerScreen.Views.Tiles.Monitors
Public Class MonitorsMaximizedTileView

End Class
End Namespace
