''' <summary>
''' Declares no members, so it adds no code-side behavior of its own.
''' </summary>
Public Class UserControl2

End Class
