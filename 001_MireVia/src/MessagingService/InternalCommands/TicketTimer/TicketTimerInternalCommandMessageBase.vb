' Holds the two integers that a ticket timer command carries, a timer id and a ticket id, and
' leaves the command id to each subclass, such as the toggle message.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.TicketTimer
    Public MustInherit Class TicketTimerInternalCommandMessageBase
        Inherits InternalCommandMessage

        Private _TimerId As Integer
        Private _TicketId As Integer

        Public Property TimerId() As Integer
            Get
                Return _TimerId
            End Get
            Set(ByVal value As Integer)
                _TimerId = value
            End Set
        End Property
        Public Property TicketId() As Integer
            Get
                Return _TicketId
            End Get
            Set(ByVal value As Integer)
                _TicketId = value
            End Set
        End Property

        Public Sub New(TimerId As Integer, TicketId As Integer)
            ' Passes Nothing as the base constructor's only argument; the two ids are then set
            ' through the public setters, which callers can also change afterwards.
            MyBase.New(Nothing)
            Me.TimerId = TimerId
            Me.TicketId = TicketId
        End Sub
    End Class
End Namespace
