' Shared base for script command messages; it stores the ScriptId the subclass supplies and passes
' Nothing to InternalCommandMessage.
Imports MireVia.MessagingService.InternalCommands.Abstract

Namespace MessagingService.InternalCommands.Script
    
    Public MustInherit Class ScriptInternalCommandMessageBase
        Inherits InternalCommandMessage

        Public Property ScriptId As Integer

        Public Sub New(ScriptId As Integer)
            MyBase.New(Nothing)
            Me.ScriptId = ScriptId
        End Sub

    End Class

End Namespace
