''' <summary>
''' One kind of plugin interface the plugin loader looks for: the name it is loaded under, the
''' list that keeps the loaded instances, and whether the user needs the plugin right.
''' </summary>
Public Interface IPluginInterfaceDefinition
    Property InstanceTracker As ArrayList
    Property LoadingName As String
    Property ChechPermission As Boolean
    Function IsAssignableFrom(objectType As Type) As Boolean
    Function DoInterfaceCheckAndStore(instance As Object) As Boolean
End Interface
