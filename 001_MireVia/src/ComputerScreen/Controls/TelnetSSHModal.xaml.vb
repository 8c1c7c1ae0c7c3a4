' Code-behind for a modal that hosts a WinForms control. It keeps its DataContext as the view
' model and uses that model's ComputerId to set up the telnet tab once the host loads.
Imports System.Windows.Forms.Integration

Namespace ComputerScreen.Controls
    Public Class TelnetSSHModal
        Private _telnetModalViewModel As TelnetSSHModalViewModel

        Private Sub TelnetSSHModal_DataContextChanged(sender As Object, e As System.Windows.DependencyPropertyChangedEventArgs) Handles Me.DataContextChanged
            ' The assignment from Object converts at run time, so a DataContext of another type
            ' throws.
            _telnetModalViewModel = e.NewValue
        End Sub

        Private Sub WinFormsHost_Loaded(sender As Object, e As System.Windows.RoutedEventArgs)
            ' If the host loads before a DataContext is set, the tab is never set up.
            If Not _telnetModalViewModel Is Nothing Then TelnetSSHControl.InitializeTelnetTab(objdbfrm, _telnetModalViewModel.ComputerId)
        End Sub

    End Class
End Namespace
