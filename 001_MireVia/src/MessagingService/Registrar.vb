' Keeps the subscription lists for the messaging service, keyed by the message type each handler
' was registered for. Register appends to the list for that type or creates it, the lookup
' functions return either the exact list or the lists for the type and its subtypes, and the
' deregistration methods remove entries in place. Keys are never removed, so a type whose
' subscriptions are all gone keeps an empty list.
Imports MireVia.MessagingService.Interfaces

Namespace MessagingService
    Public Class Registrar
        ''' <summary>
        ''' Public and mutable, and Publish reads it directly; each list under key T holds only
        ''' ISubscription(Of T), which the typed deregistration methods rely on when they cast
        ''' entries.
        ''' </summary>
        Public Subscriptions As Dictionary(Of Type, IList(Of ISubscription)) = New Dictionary(Of Type, IList(Of ISubscription))

        Public Function GetSubscriptionsOfTypeExact(Of T As IMessage)() As IList(Of ISubscription)
            Dim type As Type = GetType(T)
            If Subscriptions.ContainsKey(type) Then
                ' Returns the stored list itself, so edits through it change the registrar; when
                ' nothing was registered for exactly T the result is Nothing, not an empty list.
                Return Subscriptions(type)
            End If
            Return Nothing
        End Function
        Public Function GetSubscriptionsOfTypeRelated(Of T As IMessage)() As IList(Of ISubscription)
            Dim list As New List(Of ISubscription)
            Dim typeOfT As Type = GetType(T)
            For Each kvp In Subscriptions
                Dim type As Type
                type = kvp.Key
                ' Selects keys equal to T or assignable to T, so asking for IMessage gathers every
                ' list, while asking for a concrete message type gathers that type and its
                ' subclasses; the result is a new list.
                If type Is typeOfT OrElse typeOfT.IsAssignableFrom(type) OrElse typeOfT.IsSubclassOf(typeOfT) Then
                    Dim value As IList(Of ISubscription)
                    value = kvp.Value
                    list.AddRange(value)
                End If
            Next
            Return list
        End Function
        Public Sub Register(Of T As IMessage)(ByRef Subscription As ISubscription(Of T))
            Dim typeOfT As Type = GetType(T)
            If Subscriptions.ContainsKey(typeOfT) = True Then
                Subscriptions(typeOfT).Add(Subscription)
            Else
                Subscriptions.Add(typeOfT, New List(Of ISubscription) From {Subscription})
            End If
        End Sub
        Public Sub DeregisterBySource(ByRef SubscribedSource As Object)
            For Each subscriptionList In Subscriptions
                Dim value As IList(Of ISubscription)
                value = subscriptionList.Value
                ' Walks backwards so that removing an entry does not shift the entries not yet
                ' visited.
                For i As Integer = value.Count - 1 To 0 Step -1
                    Dim value2 As ISubscription
                    value2 = value(i)
                    If value2.Source Is SubscribedSource Then
                        value.Remove(value2)
                    End If
                Next
            Next
        End Sub
        Public Sub DeregisterBySourceOfT(Of T As IMessage)(ByRef SubscribedSource As Object)
            Dim type As Type = GetType(T)
            If Subscriptions.ContainsKey(type) Then
                Dim value As IList(Of ISubscription)
                value = Subscriptions(type)
                For i As Integer = value.Count - 1 To 0 Step -1
                    Dim value2 As ISubscription(Of T)
                    value2 = value(i)
                    If value2.Source Is SubscribedSource Then
                        value.Remove(value2)
                    End If
                Next
            End If
        End Sub
        Public Sub DeregisterByActionOfSourceOfT(Of T As IMessage)(ByRef SubscribedSource As Object, ByRef Action As Action(Of T))
            Dim type As Type = GetType(T)
            If Subscriptions.ContainsKey(type) Then
                Dim value As IList(Of ISubscription)
                value = Subscriptions(type)
                For i As Integer = value.Count - 1 To 0 Step -1
                    Dim value2 As ISubscription(Of T)
                    value2 = value(i)
                    ' Delegates are compared by reference, so the caller must pass the same Action
                    ' object that was registered, not a new one made from the same method.
                    If value2.Source Is SubscribedSource AndAlso value2.Action Is Action Then
                        value.Remove(value2)
                    End If
                Next
            End If
        End Sub
    End Class
End Namespace
