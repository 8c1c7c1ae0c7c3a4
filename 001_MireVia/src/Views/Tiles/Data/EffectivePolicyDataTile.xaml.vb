Option Strict On
Imports MireVia.Classes
Imports MireVia.Classes.Utilities


Namespace Views.Tiles.Data
Partial Public Class EffectivePolicyDataTile
    Inherits CustomTile

End Class
End Namespace
