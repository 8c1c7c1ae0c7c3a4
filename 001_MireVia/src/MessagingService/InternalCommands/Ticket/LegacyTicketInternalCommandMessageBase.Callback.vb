Namespace MessagingService.InternalCommands.Ticket
    Partial Public MustInherit Class LegacyTicketInternalCommandMessageBase
        ''' <summary>
        ''' Called when the legacy ticket form opened for this message closes (the sender's
        ''' FormClosing), so the sender can reload its tickets. Nothing when no one waits for it.
        ''' </summary>
        Public Property Callback As System.Windows.Forms.FormClosingEventHandler
    End Class
End Namespace
