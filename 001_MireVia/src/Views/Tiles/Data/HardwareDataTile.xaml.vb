Option Strict On
Imports MireVia.Classes
Imports MireVia.Classes.Utilities
Imports DevExpress.Xpf
Imports Microsoft.Win32
Imports DevExpress.Xpf.Charts


Namespace Views.Tiles.Data
Partial Public Class HardwareDataTile
    Inherits IxbeDor.Classes.CustomTile

End Class
End Namespace
