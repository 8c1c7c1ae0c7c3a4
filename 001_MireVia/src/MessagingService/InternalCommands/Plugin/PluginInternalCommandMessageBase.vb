' Shared base for plugin command messages; its constructor takes no arguments and passes Nothing
' to InternalCommandMessage.
Imports MireVia.MessagingService.InternalCommands.Abstract

Namespace MessagingService.InternalCommands.Plugin

    Public MustInherit Class PluginInternalCommandMessageBase
        Inherits InternalCommandMessage

        Public Sub New()
            MyBase.New(Nothing)
        End Sub

    End Class

End Namespace
