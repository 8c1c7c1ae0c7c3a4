' Read-only description of a network service by port and protocol, with value equality through
' IEquatable.
Namespace ComputerScreen.Interfaces.Models
Public Interface IIpService
    Inherits IEquatable(Of IIpService)
    ReadOnly Property Port As Integer
    ReadOnly Property Protocol As Integer
    ReadOnly Property Name As String
    ReadOnly Property Description As String

End Interface
End Namespace
