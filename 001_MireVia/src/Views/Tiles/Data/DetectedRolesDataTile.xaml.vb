Option Strict On
Imports MireVia.Classes
Imports MireVia.Classes.Utilities


Namespace Views.Tiles.Data
Partial Public Class DetectedRolesDataTile
    Inherits IxbeDor.Classes.CustomTile

End Class
End Namespace
