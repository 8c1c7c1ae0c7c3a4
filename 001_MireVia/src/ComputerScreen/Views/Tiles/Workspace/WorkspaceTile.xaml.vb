' Turns a left click on the tile's main grid into the view model's tile click command.
Imports System.Windows.Controls
Imports System.Windows.Input
Imports IxbeDor.Integrations.Interfaces

Namespace ComputerScreen.Views.Tiles.Workspace
Partial Public Class WorkspaceTile
    Inherits UserControl

    Private Sub MainGrid_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles MainGrid.MouseLeftButtonDown
        ' DataContext must implement IWorkspaceTileViewModel or the cast throws; the same object
        ' is passed as the command parameter.
        DirectCast(DataContext, IWorkspaceTileViewModel).TileClickCommand.Execute(DataContext)
    End Sub
End Class
End Namespace
