' Pairs a report name with a computer id.
Option Strict On

Namespace ComputerScreen.Classes
    Public Class ReportInfoViewModel
        Public Property ReportName As String
        Public Property ComputerId As Integer
    End Class
End Namespace
