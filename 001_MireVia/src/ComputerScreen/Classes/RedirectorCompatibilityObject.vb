' Bundles a computer id, a redirector id and a shift-key flag.
Namespace ComputerScreen.Classes
    Public Class RedirectorCompatibilityObject
        Public Property ComputerId As Integer
        Public Property RedirectorId As Integer
        Public Property ShiftKey As Boolean
    End Class
End Namespace
