' Describes a plugin interface handler, generic over the host type passed to Initialize. It tests
' types for assignability, checks and stores instances, returns the stored instances, and
' initializes or decommissions single instances.
Imports System.Collections.Concurrent
Imports EvvaLin.library
Imports EvvaLin.Data
Public Interface IPluginInterfaceDefinition(Of InitializationPluginHostType)
    Property ChechPermission As Boolean
    Function IsAssignableFrom(objectType As Type) As Boolean
    Function DoInterfaceCheckAndStore(instance As Object) As Boolean
    Function GetInstances() As ICollection
    Sub Initialize(instance As Object, pluginHost As InitializationPluginHostType)
    Sub Decomission(instance As Object)
End Interface
