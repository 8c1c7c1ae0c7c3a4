' Pairs a script's id and name with the id and name of a computer.
Option Strict On

Namespace ComputerScreen.Classes
    Public Class ScriptInfoViewModel
        Public Property ScriptId As Integer
        Public Property ScriptName As String
        Public Property ComputerId As Integer
        Public Property ComputerName As String

    End Class
End Namespace
