' Opens a location's form by id, passing 0 as the opener's second argument.
Namespace ActionService.Services
Public Class LocationActionService : Implements Interfaces.ILocationActions

        Public Sub Open(TargetId As Integer) Implements Interfaces.ILocationActions.Open
            g_WindowOpener.LocationForm(TargetId, 0)
        End Sub

    End Class
End Namespace
