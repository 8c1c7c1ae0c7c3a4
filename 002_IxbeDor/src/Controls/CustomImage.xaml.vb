' Extends the WPF Image with a Color brush property kept in a plain field, raising no change
' notification.
Imports System.Windows.Controls
Imports System.Windows.Media

Namespace Controls
Public Class CustomImage
    Inherits System.Windows.Controls.Image

    Public Property Color As SolidColorBrush
        Get
            Return _Color
        End Get
        Set(value As SolidColorBrush)
            _Color = value
        End Set
    End Property
    Private _Color As SolidColorBrush
End Class
End Namespace
