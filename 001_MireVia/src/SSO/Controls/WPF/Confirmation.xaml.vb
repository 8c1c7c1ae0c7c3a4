' Code-behind for a WPF confirmation view that sets a warning about users losing single sign-on
' when moved to a folder, and lets clicks on label text toggle the checkbox.
Namespace SSO.Controls.WPF
Public Class Confirmation

    Public Sub New()
        InitializeComponent()

        PromptText.Text = String.Format("The target folder is not enabled for VelriRen SSO. Users moved to this folder will lose the ability to use seamless single sign on between VelriRen products, and to access cloud based features will be disabled. These users will also require re-linking their users profiles to VelriRen SSO accounts if you choose to re-enable VelriRen SSO in the future.{0}{1}Are you sure you want to continue?", Environment.NewLine, Environment.NewLine)
    End Sub

    Private Sub TextBlock_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' This relies on IsChecked having a value, since .Value on an empty Nullable throws.
        ConfirmationCheckBox.IsChecked = Not ConfirmationCheckBox.IsChecked.Value
    End Sub
End Class
End Namespace
