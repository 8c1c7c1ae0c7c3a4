' Timer command that passes its timer and ticket ids straight to the base and reports ToggleTimer
' as its command id for every instance.
Imports EvvaLinCommon

Namespace MessagingService.InternalCommands.TicketTimer
    Public Class ToggleMessage
        Inherits TicketTimerInternalCommandMessageBase

        Public Sub New(TimerId As Integer, TicketId As Integer)
            MyBase.New(TimerId, TicketId)
        End Sub

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.ToggleTimer
            End Get
        End Property
    End Class
End Namespace
