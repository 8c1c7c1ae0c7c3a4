' Adapts a new-action item to the plugin key provider contract, using the item's Guid as its key.
Imports IxbeDor.Integrations.Interfaces

Public Class PluginInterfaceNewActionKeyProvider
    Implements IPluginInterfaceKeyProvider(Of Guid)

    Public ControlCenterNewAction As INewActionItem

    Public WriteOnly Property Instance As Object Implements IPluginInterfaceKeyProvider(Of Guid).Instance
        Set(value As Object)
            ' A value that is not an INewActionItem makes the cast throw, while Nothing is stored
            ' as Nothing.
            ControlCenterNewAction = CType(value, INewActionItem)
        End Set
    End Property

    Public ReadOnly Property Key As Guid Implements IPluginInterfaceKeyProvider(Of Guid).Key
        Get
            Return ControlCenterNewAction.Guid
        End Get
    End Property
End Class
