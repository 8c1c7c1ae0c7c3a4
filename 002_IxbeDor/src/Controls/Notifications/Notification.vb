Imports System.Windows.Controls

Namespace Controls.Notifications
    ''' <summary>
    ''' The banner the computer screen shows its current notification in; the notification view
    ''' model is its DataContext and is shown through the DataTemplates of the resources.
    ''' </summary>
    Public Class Notification
        Inherits ContentControl

        Public Sub New()
            SetBinding(ContentProperty, New System.Windows.Data.Binding())
        End Sub
    End Class
End Namespace
