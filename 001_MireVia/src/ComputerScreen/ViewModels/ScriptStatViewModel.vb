' Pairs a name with a count. Only Count sends its setter through MyBase.SetProperty with the
' backing field _count, while Name is a plain auto-property.
Namespace ComputerScreen.ViewModels
Public Class ScriptStatViewModel
    Inherits IxbeDor.ViewModelBase

    Public Property Name As String
    Public Property Count() As Integer
        Get
            Return Me._count
        End Get
        Set(ByVal value As Integer)
            MyBase.SetProperty(_count, value, "Count")
        End Set
    End Property
    Dim _count As Integer
End Class
End Namespace
