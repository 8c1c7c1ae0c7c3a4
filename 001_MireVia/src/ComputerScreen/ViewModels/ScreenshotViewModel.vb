' Pairs a name with a WPF BitmapImage, and neither auto-property raises change notification.
Imports System.Windows.Media.Imaging

Namespace ComputerScreen.ViewModels
Public Class ScreenshotViewModel
    Inherits IxbeDor.ViewModelBase

    Public Property Name As String
    Public Property Image As BitmapImage

End Class
End Namespace
