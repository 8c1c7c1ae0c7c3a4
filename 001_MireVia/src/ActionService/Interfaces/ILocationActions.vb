' Declares a single location action, Open, which takes an Int32 target id.
Namespace ActionService.Interfaces
Public Interface ILocationActions
    Sub Open(TargetId As Int32)
End Interface
End Namespace
