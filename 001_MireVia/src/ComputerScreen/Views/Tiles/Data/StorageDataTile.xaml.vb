Imports System.Windows
Imports System.Windows.Controls
Imports IxbeDor
Imports IxbeDor.Classes
Imports MireVia.ComputerScreen.ViewModels
Imports MireVia.ComputerScreen.ViewModels.Tiles.Data
Imports MireVia.ComputerScreen.Controls
Namespace ComputerScreen.Views.Tiles.Data
''' <summary>
''' The keyless ListViewItem style in the XAML hooks every list row inside this tile to the handler
''' below.
''' </summary>
Public Class StorageDataTileNEW
    Inherits CustomTile

    ''' <summary>
    ''' Precondition: the row's DataContext must be a HardDriveInfoViewModel and its
    ''' TileContentControl ancestor must hold a StorageDataTileViewModel, or the casts fail.
    ''' </summary>
    Private Sub ListViewItem_MouseLeftButtonUp(sender As Object, e As Input.MouseButtonEventArgs)
        ' Grab reference to ListViewItem to get a hold of the DataContext which is the HardDriveInfoViewModel associated with that row
        Dim lvi As ListViewItem = CType(sender, ListViewItem)
        ' Grab the TilecontentControl parent which contains a handle to the StorageTileViewMdoel associated with this tile.
        Dim tileContentControl As TileContentControl = IxbeDor.Classes.HelperFunctions.TryFindParent(Of TileContentControl)(lvi, True)
        ' Grab the ID of the selected HardDrive
        Dim HardDriveId As Integer = CType(lvi.DataContext, HardDriveInfoViewModel).DriveId
        ' Execute the command which will show the general tile with Disk Drive list open & selected item favorited
        CType(tileContentControl.DataContext, StorageDataTileViewModel).OpenToHardDriveCommand.Execute(HardDriveId)
        ' Stops the bubbling MouseLeftButtonUp from reaching parent elements.
        e.Handled = True
    End Sub
End Class
End Namespace
