' Holds a name, a variable and a value, all as plain strings.
Namespace ComputerScreen.ViewModels
Public Class ScriptStateViewModel
    Inherits IxbeDor.ViewModelBase

    Public Property Name As String
    Public Property Variable As String
    Public Property Value As String
End Class
End Namespace
