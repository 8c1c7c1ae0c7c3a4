''' <summary>
''' An application exception that carries two integer counters and an integer computer id; callers
''' set these through the properties, since no constructor fills them.
''' </summary>
Public Class PatchingException
    Inherits ApplicationException
    Public Property PatchesSucceeded As Integer
    Public Property PatchesFailed As Integer
    Public Property ComputerId As Integer

    Public Sub New()
    End Sub
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(message As String, inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class
