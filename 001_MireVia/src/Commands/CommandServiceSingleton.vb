' Exposes one shared ICommandService per process, building it on the first read of Instance;
' concurrent first readers all receive that same object.
Imports IxbeDor.Services.CommandService.Interfaces


Namespace Commands
Public Class CommandServiceSingleton

    Private Shared ReadOnly _instance As New Lazy(Of ICommandService)(Function()
                                                                          Return New IxbeDor.Services.CommandService.CommandService()
                                                                      End Function, System.Threading.LazyThreadSafetyMode.ExecutionAndPublication)

    ''' <summary>
    ''' The private constructor stops callers from creating instances of this holder.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared ReadOnly Property Instance As ICommandService
        Get
            ' The first call runs the factory once; later calls return the cached service.
            Return _instance.Value
        End Get
    End Property

End Class
End Namespace
