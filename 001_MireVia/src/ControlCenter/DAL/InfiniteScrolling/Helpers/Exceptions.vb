' Holds the list sources' exception types; InvalidTargetTypeException names the rejected
' ManagedType in its message.
Namespace ControlCenter.DAL.InfiniteScrolling.Helpers
    Public NotInheritable Class Exceptions

        Private Sub New()
        End Sub

        Public Class InvalidTargetTypeException
            Inherits Exception
            Public Sub New(ByVal type As EvvaLin.Interfaces.ManagedType)
                MyBase.New($"Invalid target type: {type}")
            End Sub
        End Class

    End Class
End Namespace
