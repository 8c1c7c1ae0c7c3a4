' Carries one Name string on top of the IxbeDor.ViewModelBase base.
Namespace ComputerScreen.ViewModels
Public Class RedirectorViewModel
    Inherits IxbeDor.ViewModelBase

    Public Property Name As String

End Class
End Namespace
