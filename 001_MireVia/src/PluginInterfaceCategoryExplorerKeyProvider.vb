' Adapts a category explorer item to the plugin key provider contract, using the item's own Guid
' as its key.
Imports IxbeDor.Integrations.Interfaces

Public Class PluginInterfaceCategoryExplorerKeyProvider
    Implements IPluginInterfaceKeyProvider(Of Guid)

    Public ControlCenterCategoryExplorer As ICategoryExplorerItem

    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of Guid).Instance
        Set(value As Object)
            ' The cast throws if the value is not an ICategoryExplorerItem.
            ControlCenterCategoryExplorer = CType(value, ICategoryExplorerItem)
        End Set
    End Property

    Public ReadOnly Property Key As Guid Implements IPluginInterfaceKeyProvider(Of Guid).Key
        Get
            ' Instance must be set first, or this reads through Nothing.
            Return ControlCenterCategoryExplorer.MyGuid
        End Get
    End Property
End Class
