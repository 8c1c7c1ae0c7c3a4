' Immutable description of a network service identified by port and protocol, with a name and
' description carried alongside. Equality and hashing use only Port and Protocol, so two services
' with different names compare equal when those two numbers match.
Imports MireVia.ComputerScreen.Interfaces.Models

Namespace ComputerScreen.Models
Public Class IpService
    Implements IIpService

    Public ReadOnly Property Name As String Implements IIpService.Name
        Get
            Return _name
        End Get
    End Property

    Public ReadOnly Property Port As Integer Implements IIpService.Port
        Get
            Return _port
        End Get
    End Property

    Public ReadOnly Property Protocol As Integer Implements IIpService.Protocol
        Get
            Return _protocol
        End Get
    End Property

    Public ReadOnly Property Description As String Implements IIpService.Description
        Get
            Return _description
        End Get
    End Property

    Private _name As String
    Private _port As Integer
    Private _protocol As Integer
    Private _description As String

    Public Sub New(port As Integer, protocol As Integer, name As String, description As String)
        _port = port
        _protocol = protocol
        _name = name
        _description = description
    End Sub

    Public Overrides Function Equals(obj As Object) As Boolean
        If TypeOf obj Is IIpService Then
            Return Equals(DirectCast(obj, IIpService))
        ElseIf TypeOf obj Is Integer Then
            Return Convert.ToInt32(Port + Protocol) = Convert.ToInt32(obj)
        End If

        Return False
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Hashes the same two values that Equals compares, which keeps equal services in the same
        ' bucket of a hash-based collection. For example, port 80 with protocol 6 hashes alike
        ' under any name.
        Return System.Tuple.Create(Port, Protocol).GetHashCode()
    End Function

    Public Overloads Function Equals(other As IIpService) As Boolean Implements IEquatable(Of IIpService).Equals
        ' Name and Description play no part here, so hash-based collections treat services that
        ' share port and protocol as duplicates.
        Return (Me.Port = other.Port AndAlso Me.Protocol = other.Protocol)
    End Function
End Class
End Namespace
