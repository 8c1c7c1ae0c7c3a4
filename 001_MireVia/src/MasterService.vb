Imports System.ComponentModel

''' <summary>
''' A definition as it reaches one client, with the child lists (computers, locations, contacts,
''' network devices) loaded when its row is expanded.
''' </summary>
Public Class MasterService
    Inherits ManagedServiceDefinition

    Public Property Computers As BindingList(Of DetailComputerService)
    Public Property Locations As BindingList(Of DetailLocationService)
    Public Property Contacts As BindingList(Of DetailContactService)
    Public Property NetworkDevices As BindingList(Of DetailNetworkDeviceService)

    Public ReadOnly Property ServiceKey As BaseServiceKey
        Get
            Return New BaseServiceKey(ServiceDefinitionID, ServiceType)
        End Get
    End Property

    Public Sub New()
    End Sub

    Public Sub New(definition As ManagedServiceDefinition)
        MyBase.New(definition)
    End Sub

End Class
