' Shared base for remote backup messages; it stores the target ComputerId and passes Nothing to
' InternalCommandMessage.
Imports MireVia.MessagingService.InternalCommands.Abstract

Namespace MessagingService.InternalCommands.RemoteBackup
    
    Public MustInherit Class RemoteBackupInternalCommandMessageBase
        Inherits InternalCommandMessage

        Public Property ComputerId As Integer

        Public Sub New(ComputerId As Integer)
            MyBase.New(Nothing)
            Me.ComputerId = ComputerId
        End Sub

    End Class

End Namespace
