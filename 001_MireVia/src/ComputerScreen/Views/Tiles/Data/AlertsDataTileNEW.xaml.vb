' Code-behind for a CustomTile subclass. Its only logic detaches the alert ListView's item source
' when that list unloads.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data

Namespace ComputerScreen.Views.Tiles.Data

Public Class AlertsDataTileNEW : Inherits IxbeDor.Classes.CustomTile

    Private Sub RecentAlertList_Unloaded(sender As Object, e As RoutedEventArgs)
        Dim lv = DirectCast(sender, ListView)
        ' Clearing the binding, then nulling ItemsSource, leaves the list holding no items or
        ' binding.
        BindingOperations.ClearBinding(lv, ItemsControl.ItemsSourceProperty)
        lv.ItemsSource = Nothing
    End Sub
End Class
End Namespace
