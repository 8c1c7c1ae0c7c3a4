' Declares a tile class with no members of its own, so everything it shows or does comes from
' CustomTile; none of the imported namespaces are referenced in its body.
Imports System.Windows.Controls
Imports EvvaLin.Drawing
Imports DevExpress.Xpf.Bars
Imports DevExpress.Xpf.Core
Imports DevExpress.Xpf.Grid
Imports DevExpress.XtraCharts
Imports Interfaces.Graph
Imports EvvaLin.Data.Monitoring

Namespace Views.Tiles.Data
Public Class SoftwareDataTile
    Inherits IxbeDor.Classes.CustomTile
End Class
End Namespace
