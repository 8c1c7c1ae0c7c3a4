' Writes a background log entry whenever the dashboard control is loaded.
Imports System.Windows
Imports System.Windows.Controls

Namespace PatchManagerViews
    Partial Public Class PatchManagerDashboard
        Inherits UserControl

        Private Sub PatchManagerDashboard_Loaded(sender As Object, e As RoutedEventArgs) Handles MyClass.Loaded
            ' WPF can raise Loaded more than once, for example on re-attach to the visual tree, so
            ' this entry may repeat.
            LogBackgroundEvent("PatchManagerDashboard:Loaded")
        End Sub
    End Class
End Namespace
