' Pairs a probe command with a computer id and its display text.
Option Strict On

Namespace ComputerScreen.Classes
    Public Class ProbeCommandViewModel
        Public Property ProbeCommandId As ProbeConstants.ProbeCommands
        Public Property ComputerId As Integer
        Public Property DisplayText As String
    End Class

End Namespace
