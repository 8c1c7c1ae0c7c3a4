Option Strict On
Imports MireVia.Classes
Imports MireVia.Classes.Utilities
Imports MireVia.Classes.DataTable
Imports EvvaLin.Data
Imports DevExpress.Xpf.Grid

Imports System.Windows
Imports System.Windows.Controls

Namespace Views.Tiles.Data
Partial Public Class AntiVirusDataTile
    Inherits IxbeDor.Classes.CustomTile

End Class
End Namespace
