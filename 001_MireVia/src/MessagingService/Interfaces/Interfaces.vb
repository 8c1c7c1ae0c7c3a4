Namespace MessagingService.Interfaces
    ''' <summary>
    ''' A message of the in-process bus: subscribers receive it by its type and, when they
    ''' registered tags, by one of its tags.
    ''' </summary>
    Public Interface IMessage
        ReadOnly Property Tags As IList(Of String)
        Property SentDate As Date
    End Interface

    Public Interface IEventMessage
        Inherits IMessage
    End Interface

    Public Interface IObjectCreatedEventMessage(Of T)
        Inherits IEventMessage
        ReadOnly Property Item As T
    End Interface

    Public Interface IObjectModifiedEventMessage(Of T)
        Inherits IEventMessage
        ReadOnly Property Item As T
    End Interface

    Public Interface IObjectDeletedEventMessage(Of T)
        Inherits IEventMessage
        ReadOnly Property Item As T
    End Interface

    Public Interface ISubscription
        ReadOnly Property Tags As IEnumerable(Of String)
        ReadOnly Property Source As Object
        Sub ExecuteAction(parameter As Object)
    End Interface

    Public Interface ISubscription(Of T As IMessage)
        Inherits ISubscription
        ReadOnly Property MessageType As Type
        ReadOnly Property Action As Action(Of T)
    End Interface

    Public Interface IMessagingService
        ReadOnly Property History As IList(Of IMessage)
        ReadOnly Property Registrar As Registrar
        Sub Register(Of T As IMessage)(Source As Object, Tags As IEnumerable(Of String), ByRef Action As Action(Of T))
        Sub Publish(Of T As IMessage)(Message As T)
        Sub Deregister(RegisteredSource As Object)
        Sub Deregister(Of T As IMessage)(RegisteredSource As Object)
        Sub Deregister(Of T As IMessage)(RegisteredSource As Object, ByRef ActionOfT As Action(Of T))
    End Interface
End Namespace
