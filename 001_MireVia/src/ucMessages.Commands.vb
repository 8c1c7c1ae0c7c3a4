''' <summary>
''' The agent commands the message list sends.
''' </summary>
Partial Public Class ucMessages

    ''' <summary>
    ''' RunScript has the agent run the message file it names (its inbox copy of a message).
    ''' </summary>
    Private Enum Command
        RunScript = RemoteCommandIDs.InvokeScript
    End Enum

End Class
