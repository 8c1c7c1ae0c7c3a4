' Selects all of the policy name whenever it gains focus, so typing replaces it.
Imports System.Windows
Imports System.Windows.Controls

Namespace PatchManagerViews
Public Class PatchConfigurationInstall

    Private Sub PolicyName_GotFocus(sender As Object, e As RoutedEventArgs) Handles PolicyName.GotFocus
        PolicyName.SelectAll()
    End Sub
End Class
End Namespace
