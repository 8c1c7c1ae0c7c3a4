' Plain property bag describing a script: its id, name, group and search names, a start date, and
' time and repeat kept as strings.
Namespace ComputerScreen.ViewModels
Public Class ScriptInfoViewModel
    Inherits IxbeDor.ViewModelBase

    Public Property ScriptId As Integer
    Public Property Name As String
    Public Property GroupName As String
    Public Property SearchName As String
    Public Property StartDate As DateTime
    Public Property Time As String
    Public Property Repeat As String
End Class
End Namespace
