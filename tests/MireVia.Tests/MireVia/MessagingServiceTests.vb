Imports MireVia.MessagingService
Imports MireVia.MessagingService.Bases
Imports MireVia.MessagingService.Interfaces
Imports Xunit

''' <summary>
''' The in-process message bus: a published message reaches the subscribers of its type and tag.
''' </summary>
Public Class MessagingServiceTests
    Private Class PingMessage
        Inherits MessageBase
        Public Sub New(ParamArray tags As String())
            For Each t As String In tags
                Me.Tags.Add(t)
            Next
        End Sub
    End Class

    Private Class OtherMessage
        Inherits MessageBase
    End Class

    <Fact>
    Public Sub Publish_ReachesTheSubscriberOfItsTypeAndTagOnly()
        Dim bus As IMessagingService = New MessagingService.MessagingService()
        Dim tagged As New List(Of PingMessage)
        Dim other As New List(Of OtherMessage)
        Dim onTagged As Action(Of PingMessage) = Sub(m) tagged.Add(m)
        Dim onOther As Action(Of OtherMessage) = Sub(m) other.Add(m)
        bus.Register(Of PingMessage)(Me, {"computer:1"}, onTagged)
        bus.Register(Of OtherMessage)(Me, Nothing, onOther)

        Dim hit As New PingMessage("computer:1")
        bus.Publish(hit)
        bus.Publish(New PingMessage("computer:2"))

        Assert.Equal(1, tagged.Count)
        Assert.Same(hit, tagged(0))
        Assert.Empty(other)
    End Sub

    <Fact>
    Public Sub Deregister_StopsTheDelivery()
        Dim bus As IMessagingService = New MessagingService.MessagingService()
        Dim received As Integer = 0
        Dim onPing As Action(Of PingMessage) = Sub(m) received += 1
        bus.Register(Of PingMessage)(Me, Nothing, onPing)
        bus.Publish(New PingMessage())
        bus.Deregister(Me)
        bus.Publish(New PingMessage())
        Assert.Equal(1, received)
    End Sub
End Class
