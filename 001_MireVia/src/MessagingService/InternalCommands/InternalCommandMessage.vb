Imports MireVia.MessagingService.Bases
Imports MireVia.MessagingService.Interfaces

Namespace MessagingService.InternalCommands
    ''' <summary>
    ''' A command the console sends to the server side (a row of the server's command queue once
    ''' dispatched), identified by its InternalCommandId.
    ''' </summary>
    Public Interface IInternalCommandMessage
        Inherits IMessage
        ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs
    End Interface

    Public MustInherit Class InternalCommandMessage
        Inherits MessageBase
        Implements IInternalCommandMessage

        Public Sub New(Optional tags As IEnumerable(Of String) = Nothing)
            If tags IsNot Nothing Then
                For Each tag As String In tags
                    Me.Tags.Add(tag)
                Next
            End If
        End Sub

        Public MustOverride ReadOnly Property InternalCommandId As EvvaLinCommon.ManagedEnums.InternalCommandIDs Implements IInternalCommandMessage.InternalCommandId
    End Class
End Namespace
