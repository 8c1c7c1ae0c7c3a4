Namespace MessagingService
    Partial Public Class MessagingService
        ''' <summary>
        ''' Every bus sends its remote command messages on to the agents.
        ''' </summary>
        Public Sub New()
            RemoteCommands.RemoteCommandDispatcher.Attach(Me)
        End Sub
    End Class
End Namespace
