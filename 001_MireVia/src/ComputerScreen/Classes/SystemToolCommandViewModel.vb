' Pairs a command name with a computer id.
Option Strict On

Namespace ComputerScreen.Classes
    Public Class SystemToolCommandViewModel
        Public Property ComputerId As Integer
        Public Property CommandName As String

    End Class
End Namespace
