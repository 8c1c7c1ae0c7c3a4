' Delivers published messages to registered handlers and keeps a record of each one. Register
' wraps a handler with its source object and optional tags and files it under the handler's
' message type; Publish runs every matching handler synchronously and then appends the message to
' History. The Deregister overloads remove subscriptions by source, by source and type, or by
' source, type and handler.
Imports MireVia.MessagingService.Interfaces

Namespace MessagingService
    Public Class MessagingService
        Implements IMessagingService

        Private _history As New List(Of IMessage)
        Public ReadOnly Property History As IList(Of IMessage) Implements IMessagingService.History
            Get
                Return Me._history
            End Get
        End Property

        Private _registrar As New Registrar

        Private Shared _instance As IMessagingService
        Private Shared syncObject As New Object
        Public Shared Property Instance As IMessagingService
            Get
                ' Double-checked locking creates the shared instance only once, even when several
                ' threads read it first; the setter lets callers swap in another
                ' IMessagingService.
                If _instance Is Nothing Then
                    SyncLock syncObject
                        If _instance Is Nothing Then
                            _instance = New MessagingService
                        End If
                    End SyncLock
                End If
                Return _instance
            End Get
            Set(value As IMessagingService)
                SyncLock syncObject
                    _instance = value
                End SyncLock
            End Set
        End Property

        Private ReadOnly Property Registrar() As Registrar Implements IMessagingService.Registrar
            Get
                Return _registrar
            End Get
        End Property

        Public Sub Register(Of T As IMessage)(Source As Object, Tags As IEnumerable(Of String), ByRef Action As Action(Of T)) Implements IMessagingService.Register
            Dim registration As ISubscription(Of T) = New Models.Subscription(Of T)(Source, Tags, Action)
            Registrar.Register(Of T)(registration)
        End Sub
        Public Sub Publish(Of T As IMessage)(Message As T) Implements IMessagingService.Publish
            Dim type As Type = Message.[GetType]
            ' Iterates a copy of the dictionary, so a handler that registers a new message type
            ' during delivery does not alter the collection being enumerated. A handler registered
            ' for IMessage receives a NotificationMessage, because IMessage is assignable from
            ' that type.
            For Each kvp In New Dictionary(Of Type, IList(Of ISubscription))(_registrar.Subscriptions)
                If kvp.Key.IsAssignableFrom(type) Then
                    For Each subscription In kvp.Value
                        ' A subscription whose Tags is Nothing receives every message; otherwise
                        ' it needs at least one tag in common, so tags {"a","b"} match a message
                        ' tagged {"b"} but not one tagged {"c"}.
                        If (subscription.Tags Is Nothing OrElse subscription.Tags.Any(Function(sT) Message.Tags.Any(Function(mT) sT = mT))) Then
                            subscription.ExecuteAction(Message)
                        End If
                    Next subscription
                End If
            Next kvp
            ' Added only after every handler has returned, so a handler that throws keeps the
            ' message out of History.
            History.Add(Message)
        End Sub
        Public Sub Deregister(RegisteredSource As Object) Implements IMessagingService.Deregister
            Registrar.DeregisterBySource(RegisteredSource)
        End Sub
        Public Sub Deregister(Of T As IMessage)(RegisteredSource As Object) Implements IMessagingService.Deregister
            Registrar.DeregisterBySourceOfT(Of T)(RegisteredSource)
        End Sub
        Public Sub Deregister(Of T As IMessage)(RegisteredSource As Object, ByRef ActionOfT As Action(Of T)) Implements IMessagingService.Deregister
            Registrar.DeregisterByActionOfSourceOfT(Of T)(RegisteredSource, ActionOfT)
        End Sub
    End Class
End Namespace
