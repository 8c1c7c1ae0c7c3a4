Namespace ComputerScreen.Classes
    ''' <summary>
    ''' A change of the computer screen's computer that could not be completed, with the screen
    ''' mode it failed in (a failure while a tile is maximized sends the screen back to its
    ''' workspace).
    ''' </summary>
    Public Class ChangeContextException
        Inherits Exception

        Public Enum ScreenMode
            Normal
            Maximized
        End Enum

        Public Sub New(ByVal mode As ScreenMode, ByVal message As String, Optional ByVal innerException As Exception = Nothing)
            MyBase.New(message, innerException)
            Me.Mode = mode
        End Sub

        Public ReadOnly Property Mode As ScreenMode
    End Class
End Namespace
