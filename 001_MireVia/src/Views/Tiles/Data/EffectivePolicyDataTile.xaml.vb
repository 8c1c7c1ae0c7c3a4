Option Strict On
Imports MireVia.Classes
Imports MireVia.Classes.Utilities


Namespace Views.Tiles.Data
Partial Public Class EffectivePolicyDataTile
    Inherits IxbeDor.Classes.CustomTile

End Class
End Namespace
