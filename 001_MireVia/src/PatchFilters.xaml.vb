''' <summary>
''' Code-behind that records a background log entry whenever this WPF element loads.
''' </summary>
Public Class PatchFilters
    Private Sub PatchFilters_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Loaded can fire again if the element is re-added to the visual tree.
        modUtil.LogBackgroundEvent("PatchFilters:Loaded")
    End Sub
End Class
