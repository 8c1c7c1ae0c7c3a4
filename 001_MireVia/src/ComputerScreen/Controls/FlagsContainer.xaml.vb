Namespace ComputerScreen.Controls
    Partial Public Class FlagsContainer
    End Class
End Namespace
