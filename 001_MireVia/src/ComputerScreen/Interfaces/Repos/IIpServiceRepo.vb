' Looks up one IP service description by its port and protocol numbers.
Imports MireVia.ComputerScreen.Interfaces.Models

Namespace ComputerScreen.Interfaces.Repos
Public Interface IIpServiceRepo
    Function GetIpService(port As Integer, protocol As Integer) As IIpService
End Interface
End Namespace
