Imports System.ComponentModel
Imports EvvaLinCommon.ManagedConstants

''' <summary>
''' Reads and writes the managed service catalog (managedservicedefinitions) and where its
''' services are applied (managedservicexref), for the client, location and group screens and the
''' catalog window.
''' </summary>
Public Interface IManagedServiceRepository
    Function GetCatalogServiceDefinitions(filter As ManagedTypeFlags) As Dictionary(Of Integer, MasterServiceDefinition)
    Function SetManagedServiceDefinition(definition As ManagedServiceDefinition) As Integer
    Function DoesSKUExist(sku As String) As Boolean
    Function GetSearchComboboxItems() As List(Of ManagedServiceUtility.ComboboxItem)
    Function GetSearchName(searchID As Integer) As String

    Sub ApplyManagedServiceXRef(xRefs As List(Of ManagedServiceXRef))
    Sub AssignManagedServices(xRefs As List(Of ManagedServiceXRef))
    Sub DeleteManagedServiceXRef(serviceDefinitionID As Integer, targetID As Integer, targetTypeFlags As ManagedTypeFlags)

    Function GetMasterServicesForClient(clientID As Integer) As Dictionary(Of BaseServiceKey, MasterService)
    Function GetMasterServicesForGroup(groupID As Integer) As Dictionary(Of Integer, MasterServiceDefinition)
    Function GetLocationsWithServices(clientID As Integer) As Dictionary(Of Integer, MasterLocation)
    Function GetMasterContactsWithServices(clientID As Integer) As Dictionary(Of Integer, MasterContact)
    Function GetServicesForLocation(locationID As Integer) As BindingList(Of DetailManagedService)
    Function GetServicesForContact(contactID As Integer) As BindingList(Of DetailManagedService)

    Function GetComputersForServiceDef(serviceDefinitionID As Integer, clientID As Integer, reach As Integer) As BindingList(Of DetailComputerService)
    Function GetLocationsForServiceDef(serviceDefinitionID As Integer, clientID As Integer) As BindingList(Of DetailLocationService)
    Function GetContactsForServiceDef(serviceDefinitionID As Integer, clientID As Integer, reach As Integer) As BindingList(Of DetailContactService)
    Function GetNetworkDevicesForServiceDef(serviceDefinitionID As Integer, clientID As Integer, reach As Integer) As BindingList(Of DetailNetworkDeviceService)

    Sub Audit_ApplyManagedService(serviceName As String, targetType As ManagedTypeFlags, targetID As Integer, serviceDefinitionID As Integer)
    Sub Audit_RemoveManagedService(serviceName As String, targetType As ManagedTypeFlags, targetID As Integer, serviceDefinitionID As Integer)
    Sub Audit_CreateManagedServiceDef(serviceName As String, serviceDefinitionID As Integer)
    Sub Audit_UpdateManagedServiceForLocations(clientID As Integer, serviceDefinitionID As Integer)
End Interface
