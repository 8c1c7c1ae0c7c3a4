' Requests deletion of a stored probe command that is identified only by CommandId.
Imports EvvaLinCommon
Imports MireVia.MessagingService.InternalCommands.Abstract

Namespace MessagingService.InternalCommands.NetworkProbe
    Public Class DeleteProbeCommandMessage
        Inherits NetworkProbeInternalCommandMessageBase

        Public Property CommandId As Integer

        Public Overrides ReadOnly Property InternalCommandId As ManagedEnums.InternalCommandIDs
            Get
                Return ManagedEnums.InternalCommandIDs.DeleteProbeCommand
            End Get
        End Property

        Public Sub New(CommandId As Integer)
            ' No probe id is taken as an argument, so the base always receives 0 and CommandId
            ' names the target.
            MyBase.New(0)
            Me.CommandId = CommandId
        End Sub
    End Class
End Namespace
