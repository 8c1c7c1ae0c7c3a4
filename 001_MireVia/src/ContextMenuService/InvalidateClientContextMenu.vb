' Provides one lazily created, process-wide instance that clears cached context menu items for a
' plugin provider and then announces the invalidation through the messaging service. Creating the
' instance also registers it with the service locator as the singleton
' IInvalidateContextMenuItems, so the first read of Instance is what makes it available there.
' Child and root providers go to separate caches. Each successful invalidation publishes a message
' carrying the provider's Guid.
Imports EvvaLin.Interfaces
Imports IxbeDor.Integrations.Interfaces
Imports MireVia.MessagingService
Imports MireVia.MessagingService.Events.DataEvents
Imports MireVia.MessagingService.Interfaces

Namespace ContextMenuService
'''<summary>
''' Context Menu Invalidation function working specifically for the Client application.
''' </summary>
Public Class InvalidateClientContextMenu
    Implements IInvalidateContextMenuItems

    ''' <summary>
    ''' ExecutionAndPublication makes the constructor, and so the locator registration, run only
    ''' once even when several threads read Instance first at the same time.
    ''' </summary>
    Private Shared ReadOnly _instance As Lazy(Of IInvalidateContextMenuItems) = _
    New Lazy(Of IInvalidateContextMenuItems)(Function() New InvalidateClientContextMenu(), System.Threading.LazyThreadSafetyMode.ExecutionAndPublication)

    Public Shared ReadOnly Property Instance As IInvalidateContextMenuItems
        Get
            Return _instance.Value
        End Get
    End Property

    ''' <summary>
    ''' Field initializers run before the constructor body, so this is taken from the messaging
    ''' singleton as the instance is built.
    ''' </summary>
    Private _messagingService As IMessagingService = MessagingService.MessagingService.Instance

    Private ReadOnly Property MessageService As IMessagingService
        Get
            Return _messagingService
        End Get
    End Property
    Private Sub New()
        ServiceLocator.Locator.RegisterSingletonService(Of IInvalidateContextMenuItems)(Me)
    End Sub

    Public Sub InvalidateChildContextMenuItems(provider As IChildContextMenuItemProvider) Implements IxbeDor.Integrations.Interfaces.IInvalidateContextMenuItems.InvalidateChildContextMenuItems
        ' The cache is cleared before the message is published, so subscribers that rebuild menus
        ' on the message do not read stale entries.
        PluginChildContextMenuCache.Instance.InvalidateProvider(provider)
        MessageService.Publish(New PluginInvalidatedContextMenuEventMessage(provider.ProviderGuid))
    End Sub

    Public Sub InvalidateRootContextMenuItems(provider As IRootContextMenuItemProvider) Implements IxbeDor.Integrations.Interfaces.IInvalidateContextMenuItems.InvalidateRootContextMenuItems
        PluginRootContextMenuCache.Instance.InvalidateProvider(provider)
        MessageService.Publish(New PluginInvalidatedContextMenuEventMessage(provider.ProviderGuid))
    End Sub

    ''' <summary>
    ''' Publishes only when the cache reports success, so a failed attempt returns False and sends
    ''' no message.
    ''' </summary>
    Public Function TryInvalidateChildContextMenuItems(provider As IChildContextMenuItemProvider) As Boolean Implements IxbeDor.Integrations.Interfaces.IInvalidateContextMenuItems.TryInvalidateChildContextMenuItems
        If PluginChildContextMenuCache.Instance.TryInvalidateProvider(provider) Then
            MessageService.Publish(New PluginInvalidatedContextMenuEventMessage(provider.ProviderGuid))
            Return True
        End If
        Return False
    End Function

    Public Function TryInvalidateRootContextMenuItems(provider As IRootContextMenuItemProvider) As Boolean Implements IxbeDor.Integrations.Interfaces.IInvalidateContextMenuItems.TryInvalidateRootContextMenuItems
        If PluginRootContextMenuCache.Instance.TryInvalidateProvider(provider) Then
            MessageService.Publish(New PluginInvalidatedContextMenuEventMessage(provider.ProviderGuid))
            Return True
        End If
        Return False
    End Function
End Class
End Namespace
