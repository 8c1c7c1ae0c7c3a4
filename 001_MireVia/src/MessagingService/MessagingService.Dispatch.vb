Namespace MessagingService
    Partial Public Class MessagingService
        ''' <summary>
        ''' Every bus sends its remote command messages on to the agents, its internal command
        ''' messages on to the server and its script schedule messages into the server's schedule.
        ''' </summary>
        Public Sub New()
            RemoteCommands.RemoteCommandMessageManager.Attach(Me)
            InternalCommands.InternalCommandMessageManager.Attach(Me)
            ScriptSchedules.ScriptScheduleMessageManager.Attach(Me)
        End Sub
    End Class
End Namespace
