' Wraps one handler with the object that registered it and its optional tags, and runs the handler
' when the messaging service publishes a matching message.
Imports MireVia.MessagingService.Interfaces
Namespace MessagingService.Models
    Public Class Subscription(Of T As IMessage)
        Implements ISubscription(Of T)

        ReadOnly Property MessageType As Type Implements ISubscription(Of T).MessageType
            Get
                Return _messageType
            End Get
        End Property
        Private _messageType As Type

        ReadOnly Property Tags() As IEnumerable(Of String) Implements ISubscription.Tags
            Get
                Return _tags
            End Get
        End Property
        Private _tags As IEnumerable(Of String)

        ReadOnly Property Action() As Action(Of T) Implements ISubscription(Of T).Action
            Get
                Return _action
            End Get
        End Property
        Dim _action As Action(Of T)

        ReadOnly Property Source() As Object Implements ISubscription.Source
            Get
                Return _source
            End Get
        End Property
        Dim _source As Object

        Public Sub New(ByRef Source As Object, Tags As IEnumerable(Of String), ByRef Action As Action(Of T))
            _source = Source
            ' Records the generic type argument rather than the runtime type of any message, so
            ' MessageType is the type the handler was registered for.
            _messageType = GetType(T)
            _tags = Tags
            _action = Action
        End Sub

        Public Sub ExecuteAction(parameter As Object) Implements ISubscription.ExecuteAction
            ' CType throws an InvalidCastException when the parameter is not a T; Publish only
            ' calls this for messages assignable to the registered type.
            Dim message As T = CType(parameter, T)
            _action.Invoke(message)
        End Sub
    End Class
End Namespace
