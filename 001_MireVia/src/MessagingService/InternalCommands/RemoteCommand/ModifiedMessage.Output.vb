Namespace MessagingService.InternalCommands.RemoteCommand
    Partial Public Class ModifiedMessage
        ''' <summary>
        ''' What the command returned (the Output of its commands row), shown by the command
        ''' prompt once the command is finished.
        ''' </summary>
        Public Property Output As String
    End Class
End Namespace
