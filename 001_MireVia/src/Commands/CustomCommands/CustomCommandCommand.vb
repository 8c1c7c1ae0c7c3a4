Option Strict On
Option Explicit On
Option Infer Off

Imports MireVia.MessagingService
Imports EvvaLinCommon.PermissionsManager
Imports IxbeDor.Classes

Namespace Commands.CustomCommands
    Partial Public Class CustomCommandCommand
        Inherits CommandBase

        ''' <summary>
        ''' Without an injected service, the shared MessagingService.Instance is used, so callers
        ''' can supply their own implementation instead.
        ''' </summary>
        Public Sub New(Optional messagingService As MessagingService.Interfaces.IMessagingService = Nothing)
            _messagingService = If(messagingService IsNot Nothing,
                messagingService,
                Global.MireVia.MessagingService.MessagingService.Instance)
        End Sub


#Region " Overrides "
        Public Overrides ReadOnly Property CommandName As String
            Get
                Return "Custom Command"
            End Get
        End Property

        Public Overrides ReadOnly Property CommandKey As Guid
            Get
                Return Constants.CustomCommandCommandGuid
            End Get
        End Property

        Public Overrides Sub Execute(parameter As Object)

            ' The parameter must be a CustomCommandInfo with a non-null TargetIds. Any other type
            ' throws InvalidCastException here.
            Dim messageSetParameter As CustomCommandCommandWrapper.CustomCommandInfo =
                DirectCast(parameter, CustomCommandCommandWrapper.CustomCommandInfo)

            ' Targets are handled in the order TargetIds yields them. An empty TargetIds publishes
            ' nothing.
            For Each tid As Integer In messageSetParameter.TargetIds

                'Foreach agent, turn the custom command into a message, and publish it to the messaging service
                For Each message As MessagingService.Interfaces.IMessage In CreateMessageSet(tid, messageSetParameter.CommandId)

                    ' Each message is published on its own. If one publish throws, the messages
                    ' already sent stay sent.
                    _messagingService.Publish(message)
                Next
            Next
        End Sub

        ''' <summary>
        ''' Create a sequence of agent messages based upon the command that we need to send to the agent.
        ''' </summary>
        ''' <param name="targetId">The id of the target.</param>
        ''' <param name="commandId">The id of the command.</param>
        Private Function CreateMessageSet(targetId As Integer, commandId As Integer) As IEnumerable(Of MireVia.MessagingService.RemoteCommands.IRemoteCommandMessage)

            'Offload the decision of what messages to create to the RemoteCommandMessageEncoder
            Return MireVia.MessagingService.RemoteCommands.RemoteCommandMessageEncoder.CreateCustomCommandMessageSet(targetId,
                MireVia.MessagingService.Constants.TargetTypes.Computer,
                commandId)
        End Function
#End Region
    End Class
End Namespace
