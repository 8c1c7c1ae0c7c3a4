Option Strict On
Imports System
Imports MireVia.Classes
Imports MireVia.Classes.Utilities
Imports MireVia.Classes.DataTable
Imports EvvaLin.Data
Imports DevExpress.Xpf.Grid
Imports DevExpress.Bars
Imports DevExpress.Xpf

Imports System.Windows
Imports System.Windows.Controls
Imports DevExpress.Xpf.LayoutControl

Namespace Views.Tiles.Data
Partial Public Class AlertsDataTile
    Inherits IxbeDor.Classes.CustomTile

    ''' <summary>
    ''' Takes a sender and routed event arguments in the shape of a WPF routed event handler, but
    ''' its body is empty, so each call returns at once without changing the tile.
    ''' </summary>
    Private Sub TableView_ShownColumnChooser(ByVal sender As System.Object,
                                             ByVal e As RoutedEventArgs)

    End Sub

End Class
End Namespace
