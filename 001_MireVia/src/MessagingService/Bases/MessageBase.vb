Imports MireVia.MessagingService.Interfaces

Namespace MessagingService.Bases
    ''' <summary>
    ''' Base of every message: its tags (empty at first) and when it was sent (made).
    ''' </summary>
    Public MustInherit Class MessageBase
        Implements IMessage

        Private ReadOnly _tags As New List(Of String)

        Public Sub New()
            SentDate = Date.Now
        End Sub

        Public ReadOnly Property Tags As IList(Of String) Implements IMessage.Tags
            Get
                Return _tags
            End Get
        End Property

        Public Property SentDate As Date Implements IMessage.SentDate
    End Class

    ''' <summary>
    ''' An action a notification offers the user.
    ''' </summary>
    Public Interface IMessageAction
    End Interface
End Namespace
