' Declares command actions: resend hardware for a list of target ids, and set or clear maintenance
' mode.
Namespace ActionService.Interfaces
Public Interface ICommandActions
    Sub ResendHardware(TargetIds As List(Of Int32))
    Sub SetMaintenanceMode()
    Sub ClearMaintenanceMode()
End Interface
End Namespace
