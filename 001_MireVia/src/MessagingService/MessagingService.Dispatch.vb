Namespace MessagingService
    Partial Public Class MessagingService
        ''' <summary>
        ''' Every bus sends its remote command messages on to the agents and its internal command
        ''' messages on to the server.
        ''' </summary>
        Public Sub New()
            RemoteCommands.RemoteCommandMessageManager.Attach(Me)
            InternalCommands.InternalCommandMessageManager.Attach(Me)
        End Sub
    End Class
End Namespace
