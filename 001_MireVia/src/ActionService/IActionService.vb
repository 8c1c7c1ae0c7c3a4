' Bundles the client, location and command action sets into one service as three settable
' properties.
Imports MireVia.ActionService.Interfaces

Namespace ActionService
Public Interface IActionService
    Property ClientActions As IClientActions
    Property LocationActions As ILocationActions
    Property CommandActions As ICommandActions
End Interface
End Namespace
