Option Strict On
Imports MireVia.Classes
Imports MireVia.Interfaces
Imports EvvaLin.Data
Imports DevExpress.XtraPivotGrid.Utils
Imports DevExpress.XtraPivotGrid


Namespace Views.Tiles.Data
Partial Public Class CommandsDataTile
    Inherits IxbeDor.Classes.CustomTile

End Class
End Namespace
