Namespace MessagingService.Notifications
    Partial Public Class NotificationMessage
        ''' <summary>
        ''' What the notification is about, for the one who opens it (a computer screen tag, for
        ''' example); Nothing when it points to nothing.
        ''' </summary>
        Public Property Tag As Object
    End Class
End Namespace
