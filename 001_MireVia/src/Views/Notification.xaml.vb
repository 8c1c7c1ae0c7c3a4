' Code-behind for the notification view, whose Loaded handler is wired but empty.
Imports System.Windows

Namespace Views
Partial Public Class NotificationView

#Region "Functional"

    Private Sub Notification_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles Notification.Loaded

    End Sub

#End Region

End Class
End Namespace
