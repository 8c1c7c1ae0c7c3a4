''' <summary>
''' Key of a service applied to a client: one definition can reach a client in several ways
''' (applied to the client, to its locations, through groups), each listed once.
''' </summary>
Public Class BaseServiceKey

    Public ReadOnly Property ServiceDefinitionID As Integer
    Public ReadOnly Property ServiceType As EvvaLinCommon.ManagedConstants.ManagedTypeFlags

    Public Sub New(serviceDefinitionID As Integer, serviceType As EvvaLinCommon.ManagedConstants.ManagedTypeFlags)
        Me.ServiceDefinitionID = serviceDefinitionID
        Me.ServiceType = serviceType
    End Sub

    Public Overrides Function Equals(obj As Object) As Boolean
        Dim other = TryCast(obj, BaseServiceKey)
        Return other IsNot Nothing AndAlso other.ServiceDefinitionID = ServiceDefinitionID AndAlso other.ServiceType = ServiceType
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return ServiceDefinitionID.GetHashCode() Xor (CInt(ServiceType) << 16)
    End Function

    Public Overrides Function ToString() As String
        Return ServiceDefinitionID & ":" & CInt(ServiceType)
    End Function

End Class
