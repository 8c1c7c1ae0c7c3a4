' Code-behind for a WPF user control that writes background log entries when it is initialized and
' when it loads, and on load first reports a task as complete to a shared completion tracker.
Imports System.Windows
Imports System.Windows.Controls

Namespace PatchManagerViews
    '''<summary>
    ''' Interaction logic for PatchDashboardStatsPage.xaml
    '''</summary>
    Partial Public Class PatchDashboardStatsPage
        Inherits UserControl

        Private Sub PatchDashboardStatsPage_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
            modUtil.LogBackgroundEvent("PatchDashboardStatsPage:Initialized")
        End Sub

        Private Sub PatchDashboardStatsPage_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
            ' WPF can raise Loaded again when the control is re-attached to the visual tree, so
            ' this call runs on every such load.
            IndicatorService.PatchManagerCompletionTracker.CompleteTask()
            modUtil.LogBackgroundEvent("PatchDashboardStatsPage:Loaded")

        End Sub

    End Class
End Namespace
