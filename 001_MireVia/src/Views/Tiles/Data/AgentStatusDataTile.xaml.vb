Option Strict On
Imports System.Windows.Controls
Imports MireVia.Classes
Imports MireVia.Classes.Utilities
Imports EvvaLin.Interpreter



Namespace Views.Tiles.Data
Partial Public Class AgentStatusDataTile
    Inherits IxbeDor.Classes.CustomTile

End Class
End Namespace
