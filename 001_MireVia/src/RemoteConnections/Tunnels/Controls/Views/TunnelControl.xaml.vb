' Opens the bound view model's tunnel context menu at the clicked element when either mouse button
' is released. Both handlers build the menu the same way.
Imports System.Windows.Input

Imports MireVia.RemoteConnections.Tunnels.Controls.ViewModels
Imports IxbeDor.Classes

Namespace RemoteConnections.Tunnels.Controls.Views
    Public Class TunnelControlView

        ''' <summary>
        ''' DataContext must be a TunnelControlViewModel, otherwise DirectCast throws.
        ''' </summary>
        Private ReadOnly Property ViewModel As TunnelControlViewModel
            Get
                Return DirectCast(DataContext, TunnelControlViewModel)
            End Get
        End Property

        ''' <summary>
        ''' Reading ControlContextMenu rebuilds the items from the current state, so each click
        ''' shows fresh entries. Setting IsOpen in the initializer shows the menu at once.
        ''' </summary>
        Private Sub TunnelControl_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs)
            Dim menu As New System.Windows.Controls.ContextMenu With {
                .ItemsSource = ContextMenuHelper.Sanitize(ViewModel.ControlContextMenu),
                .PlacementTarget = DirectCast(sender, System.Windows.FrameworkElement),
                .IsOpen = True
             }
        End Sub

        ''' <summary>
        ''' Same as the left-button handler, so both buttons give the identical menu.
        ''' </summary>
        Private Sub TunnelControl_MouseRightButtonUp(sender As Object, e As MouseButtonEventArgs)
            Dim menu As New System.Windows.Controls.ContextMenu With {
                .ItemsSource = ContextMenuHelper.Sanitize(ViewModel.ControlContextMenu),
                .PlacementTarget = DirectCast(sender, System.Windows.FrameworkElement),
                .IsOpen = True
             }
        End Sub

    End Class
End Namespace
