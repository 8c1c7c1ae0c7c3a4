''' <summary>
''' Takes a plugin's interface object and gives the key it is registered under.
''' </summary>
Public Interface IPluginInterfaceKeyProvider(Of TKey)
    WriteOnly Property Instance As Object
    ReadOnly Property Key As TKey
End Interface
